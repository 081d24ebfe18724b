/*
 * Manages native container objects laid out in unmanaged memory. Most are growable arrays reached
 * through three pointer slots (first, last, end) at fixed byte offsets; the others are a tree
 * header with a head node and a stored count, and records whose first field holds a GCHandle. The
 * copy-assign routines choose between overwriting in place, constructing into spare room, or
 * freeing and reallocating, using the per-type count, reserve, destroy and deallocate helpers
 * defined alongside them. Clear routines destroy the live range [first, last), free the whole
 * block [first, end) and then null the slots. A tree must be set up by InitializeTree before
 * CopyTreeFrom reads its head node.
 */
using System;
using System.Diagnostics;
using System.Runtime.InteropServices;
using FoX.Care2;
using FoX.KSMS;
using std;

internal partial class Module1
{
	/// <summary>
	/// Byte offset of the allocator object inside each vector. It lies before the three pointer
	/// slots and is what the allocate, destroy and deallocate helpers receive.
	/// </summary>
	private const int VectorAllocatorOffset = 8;

	/// <summary>
	/// Offset of the pointer to the first element. A null value here means no buffer is allocated;
	/// the size helpers then return zero and the clear routines skip freeing.
	/// </summary>
	private const int VectorFirstOffset = 12;

	/// <summary>
	/// Offset of the pointer one past the last element in use. [first, last) is the live range
	/// whose elements are destroyed before a block is freed.
	/// </summary>
	private const int VectorLastOffset = 16;

	/// <summary>
	/// Offset of the pointer one past the allocated block. [first, end) spans the whole buffer, and
	/// end minus first is the count passed when freeing it.
	/// </summary>
	private const int VectorEndOffset = 20;

	/// <summary>
	/// Offset within a tree header of the iterator that GetTreeHeadIterator passes to
	/// AssignTreeIterator.
	/// </summary>
	private const int TreeIteratorOffset = 20;

	/// <summary>
	/// Offset of the tree's head node pointer. InitializeTree sets it, and it serves as root,
	/// leftmost and rightmost while the tree is empty.
	/// </summary>
	private const int TreeHeadOffset = 24;

	/// <summary>
	/// Offset of the tree's node count, stored as an int.
	/// </summary>
	private const int TreeSizeOffset = 28;

	/// <summary>
	/// Byte stride of one PointerTripleVector element. That vector's slots are byte pointers, so
	/// its counts are byte spans divided by 24.
	/// </summary>
	private const int PointerTripleItemSize = 24;

	/// <summary>
	/// Byte stride of one element in the vector set up by ReserveTripleWideVector.
	/// </summary>
	private const int QueryItemSize = 28;

	/// <summary>
	/// Assigns the contents of right to vector and returns vector. Both counts are last minus first
	/// from GetWideVectorSize, and the room limit is end minus first from GetWideVectorCapacity.
	/// </summary>
	internal static unsafe UShortVector* CopyAssignWideVector(UShortVector* vector, UShortVector* right)
	{
		// On self-assignment the vector is left unchanged. Without this check, the in-place copy
		// and the tail destroy would act on the same buffer they read from.
		if (vector != right)
		{
			ushort** first = (ushort**)((byte*)vector + VectorFirstOffset);
			ushort** last = (ushort**)((byte*)vector + VectorLastOffset);
			ushort** end = (ushort**)((byte*)vector + VectorEndOffset);
			ushort* rightFirst = *(ushort**)((byte*)right + VectorFirstOffset);
			ushort* rightLast = *(ushort**)((byte*)right + VectorLastOffset);
			uint rightSize = GetWideVectorSize(right);
			// An empty source simply empties the target.
			if (rightSize == 0u)
			{
				EraseAllWide(vector);
			}
			else if (rightSize <= GetWideVectorSize(vector))
			{
				// The target already holds at least rightSize elements. Overwrite the first
				// rightSize, destroy the surplus from newLast to the old last, then pull last
				// back. Example: target 5, source 3 gives newLast = first+3, and elements 3 and 4
				// are destroyed.
				ushort* newLast = CopyWideRange(rightFirst, rightLast, *first);
				DeallocateWideRange(vector, newLast, *last);
				*last = *first + rightSize;
			}
			else if (rightSize <= GetWideVectorCapacity(vector))
			{
				// The source is longer but fits the capacity. Assign over the existing elements,
				// then construct the rest in the raw slots after last. Example: size 3, capacity
				// 8, source 5 copies elements 0 to 2, constructs 3 and 4, and last becomes
				// first+5.
				ushort* middle = rightFirst + GetWideVectorSize(vector);
				CopyWideRange(rightFirst, middle, *first);
				*last = UninitializedCopyWide(vector, middle, rightLast, *last);
			}
			else
			{
				// Not enough room. Destroy the elements and free the old block, sized by end minus
				// first, before a new block is allocated.
				if (*first != null)
				{
					DeallocateWideRange(vector, *first, *last);
					DeallocateWideBuffer((WideBufferAllocator*)((byte*)vector + VectorAllocatorOffset), *first, (uint)(*end - *first));
				}
				// ReserveWideVector nulls all three slots before allocating, so no pointer into
				// the freed block survives. It returns false only for zero capacity, which cannot
				// happen here because rightSize is nonzero.
				if (ReserveWideVector(vector, rightSize))
				{
					*last = UninitializedCopyWide(vector, rightFirst, rightLast, *first);
				}
			}
		}
		return vector;
	}

	/// <summary>
	/// Counts elements in use as last minus first. Pointer subtraction already divides by the size
	/// of a ushort.
	/// </summary>
	internal static unsafe uint GetWideVectorSize(UShortVector* vector)
	{
		ushort* first = *(ushort**)((byte*)vector + VectorFirstOffset);
		ushort* last = *(ushort**)((byte*)vector + VectorLastOffset);
		return (uint)(last - first);
	}

	/// <summary>
	/// Checks position against the count in use; an out-of-range position is reported through
	/// _invalid_parameter_noinfo. It then forms the element's address from first.
	/// </summary>
	internal static unsafe ushort* GetWideElementAt(UShortVector* vector, uint position)
	{
		if (position >= GetWideVectorSize(vector))
		{
			_invalid_parameter_noinfo();
		}
		return *(ushort**)((byte*)vector + VectorFirstOffset) + position;
	}

	/// <summary>
	/// The same four-way assignment as CopyAssignWideVector, for _eStrType elements. Here the
	/// element counts come from GetHandleVectorCapacity (last minus first) and the room check from
	/// GetHandleVectorSize (end minus first).
	/// </summary>
	internal static unsafe PointerVector* CopyAssignPointerVector(PointerVector* vector, PointerVector* right)
	{
		if (vector != right)
		{
			_eStrType** first = (_eStrType**)((byte*)vector + VectorFirstOffset);
			_eStrType** last = (_eStrType**)((byte*)vector + VectorLastOffset);
			_eStrType** end = (_eStrType**)((byte*)vector + VectorEndOffset);
			_eStrType* rightFirst = *(_eStrType**)((byte*)right + VectorFirstOffset);
			_eStrType* rightLast = *(_eStrType**)((byte*)right + VectorLastOffset);
			// rightSize is the source's last minus first, the number of _eStrType elements in use.
			uint rightSize = GetHandleVectorCapacity(right);
			if (rightSize == 0u)
			{
				EraseAllPointers(vector);
			}
			else if (rightSize <= GetHandleVectorCapacity(vector))
			{
				// Overwrite the leading elements, then destroy the tail from newLast up to the old
				// last.
				_eStrType* newLast = CopyPointerRange(rightFirst, rightLast, *first);
				DeallocateHandleRange(vector, newLast, *last);
				*last = *first + rightSize;
			}
			else if (rightSize <= GetHandleVectorSize(vector))
			{
				// Elements beyond the target's current count are constructed into raw slots
				// starting at its old last.
				_eStrType* middle = rightFirst + GetHandleVectorCapacity(vector);
				CopyPointerRange(rightFirst, middle, *first);
				*last = UninitializedCopyPointer(vector, middle, rightLast, *last);
			}
			else
			{
				if (*first != null)
				{
					// The old elements are destroyed and the block freed before
					// ReserveHandleVector overwrites all three slots.
					DeallocateHandleRange(vector, *first, *last);
					DeallocateHandleBuffer((PointerBufferAllocator*)((byte*)vector + VectorAllocatorOffset), *first, (uint)(*end - *first));
				}
				if (ReserveHandleVector(vector, rightSize))
				{
					*last = UninitializedCopyPointer(vector, rightFirst, rightLast, *first);
				}
			}
		}
		return vector;
	}

	/// <summary>
	/// The bounds check uses GetHandleVectorCapacity, which is last minus first. So only positions
	/// of elements in use pass without a report.
	/// </summary>
	internal static unsafe _eStrType* GetPointerElementAt(PointerVector* vector, uint position)
	{
		if (position >= GetHandleVectorCapacity(vector))
		{
			_invalid_parameter_noinfo();
		}
		return *(_eStrType**)((byte*)vector + VectorFirstOffset) + position;
	}

	/// <summary>
	/// The same assignment for floats. The float tail still goes through DestroyFloatRange, so
	/// every branch mirrors the other element types.
	/// </summary>
	internal static unsafe FloatVector* CopyAssignFloatVector(FloatVector* vector, FloatVector* right)
	{
		if (vector != right)
		{
			float** first = (float**)((byte*)vector + VectorFirstOffset);
			float** last = (float**)((byte*)vector + VectorLastOffset);
			float** end = (float**)((byte*)vector + VectorEndOffset);
			float* rightFirst = *(float**)((byte*)right + VectorFirstOffset);
			float* rightLast = *(float**)((byte*)right + VectorLastOffset);
			// Counts and room come from GetFloatVectorSize and GetFloatVectorCapacity, in the same
			// roles as the wide version.
			uint rightSize = GetFloatVectorSize(right);
			if (rightSize == 0u)
			{
				EraseAllFloats(vector);
			}
			else if (rightSize <= GetFloatVectorSize(vector))
			{
				float* newLast = CopyFloatRange(rightFirst, rightLast, *first);
				DestroyFloatRange(vector, newLast, *last);
				*last = *first + rightSize;
			}
			else if (rightSize <= GetFloatVectorCapacity(vector))
			{
				float* middle = rightFirst + GetFloatVectorSize(vector);
				CopyFloatRange(rightFirst, middle, *first);
				*last = UninitializedCopyFloat(vector, middle, rightLast, *last);
			}
			else
			{
				if (*first != null)
				{
					DestroyFloatRange(vector, *first, *last);
					DeallocateFloatBuffer((FloatBufferAllocator*)((byte*)vector + VectorAllocatorOffset), *first, (uint)(*end - *first));
				}
				// After the free, exactly rightSize slots are reserved, so the new capacity equals
				// the new size.
				if (ReserveFloatVector(vector, rightSize))
				{
					*last = UninitializedCopyFloat(vector, rightFirst, rightLast, *first);
				}
			}
		}
		return vector;
	}

	/// <summary>
	/// Same bounds check as GetWideElementAt, against the float count in use.
	/// </summary>
	internal static unsafe float* GetFloatElementAt(FloatVector* vector, uint position)
	{
		if (position >= GetFloatVectorSize(vector))
		{
			_invalid_parameter_noinfo();
		}
		return *(float**)((byte*)vector + VectorFirstOffset) + position;
	}

	/// <summary>
	/// Reads the first pointer-sized field of each record as a GCHandle in IntPtr form. A new
	/// handle to the same managed object is allocated for target, so the two records own separate
	/// handles, and freeing one leaves the other valid.
	/// </summary>
	internal static unsafe RecordSearchBase* DuplicateGCHandle(RecordSearchBase* target, RecordSearchBase* source)
	{
		// GCHandle.FromIntPtr throws InvalidOperationException for IntPtr.Zero, so source must
		// hold a live handle.
		GCHandle sourceHandle = GCHandle.FromIntPtr(*(IntPtr*)source);
		*(IntPtr*)target = GCHandle.ToIntPtr(GCHandle.Alloc(sourceHandle.Target));
		return target;
	}

	/// <summary>
	/// Releases the handle stored in the record, then zeroes the field so the released value is not
	/// left behind. Calling this again would pass IntPtr.Zero to FromIntPtr, which throws.
	/// </summary>
	[DebuggerStepThrough]
	internal static unsafe void FreeGCHandle(RecordSearchBase* recordSearch)
	{
		GCHandle handle = GCHandle.FromIntPtr(*(IntPtr*)recordSearch);
		handle.Free();
		*(IntPtr*)recordSearch = IntPtr.Zero;
	}

	/// <summary>
	/// Repoints the handle that target already owns at the object GetRecordSearchTarget obtains
	/// from source. No handle is allocated or freed, so target must already hold a live one.
	/// </summary>
	internal static unsafe RecordSearchBase* SetGCHandleTarget(RecordSearchBase* target, RecordSearchBase* source)
	{
		mRemoteRecordSearch recordSearch = GetRecordSearchTarget(source);
		GCHandle handle = GCHandle.FromIntPtr(*(IntPtr*)target);
		handle.Target = recordSearch;
		return target;
	}

	/// <summary>
	/// These vector destructors reinterpret the vector pointer itself, at offset 0 rather than at
	/// VectorAllocatorOffset, as the buffer allocator, and hand it to that type's buffer destroyer.
	/// </summary>
	internal static unsafe void DestroyByteVector(ByteVector* vector)
	{
		DestroyByteBuffer((ByteBufferAllocator*)vector);
	}

	internal static unsafe void DestroyIyVector(IyVector* vector)
	{
		DestroyIyBuffer((IyBufferAllocator*)vector);
	}

	internal static unsafe void DestroyJcVector(JcVector* vector)
	{
		DestroyJcBuffer((JcBufferAllocator*)vector);
	}

	internal static unsafe void DestroyJgVector(JgVector* vector)
	{
		DestroyJgBuffer((JgBufferAllocator*)vector);
	}

	internal static unsafe void DestroyJkVector(JkVector* vector)
	{
		DestroyJkBuffer((JkBufferAllocator*)vector);
	}

	/// <summary>
	/// Js, Jx and Jy vectors pass through a chain of casts that ends in DestroyJzBuffer, so all
	/// four share the Jz teardown.
	/// </summary>
	internal static unsafe void DestroyJsVector(JsVector* vector)
	{
		DestroyJxVector((JxVector*)vector);
	}

	internal static unsafe void DestroyJwVector(JwVector* vector)
	{
		DestroyJwBuffer((JwBufferAllocator*)vector);
	}

	internal static unsafe void DestroyJxVector(JxVector* vector)
	{
		DestroyJyVector((JyVector*)vector);
	}

	internal static unsafe void DestroyJyVector(JyVector* vector)
	{
		DestroyJzVector((JzVector*)vector);
	}

	internal static unsafe void DestroyJzVector(JzVector* vector)
	{
		DestroyJzBuffer((JzBufferAllocator*)vector);
	}

	/// <summary>
	/// Returns end minus first, the number of allocated slots, or zero when no buffer exists.
	/// Example: a buffer reserved for 6 slots with 2 in use returns 6.
	/// </summary>
	internal static unsafe uint GetIntVectorSize(IntVector* vector)
	{
		TextItem** first = *(TextItem***)((byte*)vector + VectorFirstOffset);
		if (first == null)
		{
			return 0u;
		}
		TextItem** end = *(TextItem***)((byte*)vector + VectorEndOffset);
		return (uint)(end - first);
	}

	/// <summary>
	/// Builds an iterator at first, registered with the vector as its owning container.
	/// </summary>
	internal static unsafe IntIterator* GetIntVectorBegin(IntVector* vector, IntIterator* result)
	{
		InitializeIntIterator(result, *(TextItem***)((byte*)vector + VectorFirstOffset), (_Container_base_aux*)vector);
		return result;
	}

	/// <summary>
	/// This overload produces an IntBounds at last, one past the final element in use.
	/// </summary>
	internal static unsafe IntBounds* GetIntVectorEnd(IntVector* vector, IntBounds* result)
	{
		InitializeIntBounds(result, *(TextItem***)((byte*)vector + VectorLastOffset), (_Container_base_aux*)vector);
		return result;
	}

	/// <summary>
	/// IntIterator form of the end position, also taken from last.
	/// </summary>
	internal static unsafe IntIterator* GetIntVectorEnd(IntVector* vector, IntIterator* result)
	{
		InitializeIntIterator(result, *(TextItem***)((byte*)vector + VectorLastOffset), (_Container_base_aux*)vector);
		return result;
	}

	/// <summary>
	/// Overwrites the three slots without freeing the old buffer, so a vector holding one must be
	/// cleared first. Zero capacity leaves it empty and returns false. A request above
	/// GetIntMaxSize goes to ThrowIntVectorLength. Otherwise an empty buffer of capacity slots is
	/// allocated, with last equal to first.
	/// </summary>
	internal static unsafe bool ReserveIntVector(IntVector* vector, uint capacity)
	{
		TextItem*** first = (TextItem***)((byte*)vector + VectorFirstOffset);
		TextItem*** last = (TextItem***)((byte*)vector + VectorLastOffset);
		TextItem*** end = (TextItem***)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetIntMaxSize(vector) < capacity)
		{
			ThrowIntVectorLength();
		}
		else
		{
			*first = AllocateIntBuffer((NativeCopyBlockA*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity;
		}
		return true;
	}

	/// <summary>
	/// Destroys the elements in [first, last) through the vector's allocator without freeing the
	/// block.
	/// </summary>
	internal static unsafe void DeallocateIntRange(IntVector* vector, TextItem** first, TextItem** last)
	{
		DestroyIntRange(first, last, (NativeCopyBlockA*)((byte*)vector + VectorAllocatorOffset));
	}

	/// <summary>
	/// Frees the buffer if there is one, then nulls all three slots. Calling it again, or on an
	/// empty vector, only rewrites nulls.
	/// </summary>
	internal static unsafe void ClearIntVector(IntVector* vector)
	{
		TextItem*** first = (TextItem***)((byte*)vector + VectorFirstOffset);
		TextItem*** last = (TextItem***)((byte*)vector + VectorLastOffset);
		TextItem*** end = (TextItem***)((byte*)vector + VectorEndOffset);
		if (*first != null)
		{
			DeallocateIntRange(vector, *first, *last);
			DeallocateIntBuffer((NativeCopyBlockA*)((byte*)vector + VectorAllocatorOffset), *first, (uint)(*end - *first));
		}
		*first = null;
		*last = null;
		*end = null;
	}

	/// <summary>
	/// Constructs count copies of *value into raw slots starting at position and returns position +
	/// count as the new last. Example: position p and count 3 return p+3.
	/// </summary>
	internal static unsafe TextItem** FillIntRange(IntVector* vector, TextItem** position, uint count, TextItem** value)
	{
		UninitializedFillInt(position, count, value, (NativeCopyBlockA*)((byte*)vector + VectorAllocatorOffset));
		return position + count;
	}

	/// <summary>
	/// The allocator accessors return their first argument. The assign forms ignore source, so
	/// nothing is copied between allocators.
	/// </summary>
	internal static unsafe NativeCopyBlockA* GetIntAllocator(NativeCopyBlockA* allocator)
	{
		return allocator;
	}

	internal static unsafe NativeCopyBlockA* AssignIntAllocator(NativeCopyBlockA* allocator, NativeCopyBlockA* source)
	{
		return allocator;
	}

	/// <summary>
	/// count is not used; delete releases the block whatever its length.
	/// </summary>
	internal static unsafe void DeallocateIntBuffer(NativeCopyBlockA* allocator, TextItem** buffer, uint count)
	{
		delete(buffer);
	}

	/// <summary>
	/// The same end-minus-first slot count as GetIntVectorSize, for int elements.
	/// </summary>
	internal static unsafe uint GetIntPtrVectorSize(IntPtrVector* vector)
	{
		int* first = *(int**)((byte*)vector + VectorFirstOffset);
		if (first == null)
		{
			return 0u;
		}
		int* end = *(int**)((byte*)vector + VectorEndOffset);
		return (uint)(end - first);
	}

	internal static unsafe IntPtrIterator* GetIntPtrVectorBegin(IntPtrVector* vector, IntPtrIterator* result)
	{
		InitializeIntPtrIterator(result, *(int**)((byte*)vector + VectorFirstOffset), (_Container_base_aux*)vector);
		return result;
	}

	internal static unsafe IntPtrIterator* GetIntPtrVectorEnd(IntPtrVector* vector, IntPtrIterator* result)
	{
		InitializeIntPtrIterator(result, *(int**)((byte*)vector + VectorLastOffset), (_Container_base_aux*)vector);
		return result;
	}

	/// <summary>
	/// The same reset-then-allocate steps as ReserveIntVector, with NativeCopyBlockB as the
	/// allocator and ThrowIntPtrVectorLength for oversized requests.
	/// </summary>
	internal static unsafe bool ReserveIntPtrVector(IntPtrVector* vector, uint capacity)
	{
		int** first = (int**)((byte*)vector + VectorFirstOffset);
		int** last = (int**)((byte*)vector + VectorLastOffset);
		int** end = (int**)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetIntPtrMaxSize(vector) < capacity)
		{
			ThrowIntPtrVectorLength();
		}
		else
		{
			*first = AllocateIntPtrBuffer((NativeCopyBlockB*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity;
		}
		return true;
	}

	internal static unsafe void DeallocateIntPtrRange(IntPtrVector* vector, int* first, int* last)
	{
		DestroyIntPtrRange(first, last, (NativeCopyBlockB*)((byte*)vector + VectorAllocatorOffset));
	}

	/// <summary>
	/// Destroys the live range, frees the block, then nulls the slots; a null first skips straight
	/// to nulling.
	/// </summary>
	internal static unsafe void ClearIntPtrVector(IntPtrVector* vector)
	{
		int** first = (int**)((byte*)vector + VectorFirstOffset);
		int** last = (int**)((byte*)vector + VectorLastOffset);
		int** end = (int**)((byte*)vector + VectorEndOffset);
		if (*first != null)
		{
			DeallocateIntPtrRange(vector, *first, *last);
			DeallocateIntPtrBuffer((NativeCopyBlockB*)((byte*)vector + VectorAllocatorOffset), *first, (uint)(*end - *first));
		}
		*first = null;
		*last = null;
		*end = null;
	}

	internal static unsafe NativeCopyBlockB* GetIntPtrAllocator(NativeCopyBlockB* allocator)
	{
		return allocator;
	}

	internal static unsafe NativeCopyBlockB* AssignIntPtrAllocator(NativeCopyBlockB* allocator, NativeCopyBlockB* source)
	{
		return allocator;
	}

	internal static unsafe void DeallocateIntPtrBuffer(NativeCopyBlockB* allocator, int* buffer, uint count)
	{
		delete(buffer);
	}

	/// <summary>
	/// Four-way assignment for EdgeItem elements. Counts come from GetEdgeVectorSize and the room
	/// limit from GetEdgeVectorCapacity, following the same branch order as the wide version.
	/// </summary>
	internal static unsafe EdgeItemVector* CopyAssignEdgeVector(EdgeItemVector* vector, EdgeItemVector* right)
	{
		if (vector != right)
		{
			EdgeItem** first = (EdgeItem**)((byte*)vector + VectorFirstOffset);
			EdgeItem** last = (EdgeItem**)((byte*)vector + VectorLastOffset);
			EdgeItem** end = (EdgeItem**)((byte*)vector + VectorEndOffset);
			EdgeItem* rightFirst = *(EdgeItem**)((byte*)right + VectorFirstOffset);
			EdgeItem* rightLast = *(EdgeItem**)((byte*)right + VectorLastOffset);
			uint rightSize = GetEdgeVectorSize(right);
			if (rightSize == 0u)
			{
				EraseAllEdges(vector);
			}
			else if (rightSize <= GetEdgeVectorSize(vector))
			{
				EdgeItem* newLast = CopyEdgeRange(rightFirst, rightLast, *first);
				DestroyEdgeRange(vector, newLast, *last);
				*last = *first + rightSize;
			}
			else if (rightSize <= GetEdgeVectorCapacity(vector))
			{
				EdgeItem* middle = rightFirst + GetEdgeVectorSize(vector);
				CopyEdgeRange(rightFirst, middle, *first);
				*last = UninitializedCopyEdge(vector, middle, rightLast, *last);
			}
			else
			{
				if (*first != null)
				{
					DestroyEdgeRange(vector, *first, *last);
					DeallocateEdgeBuffer((NativeCopyBlockC*)((byte*)vector + VectorAllocatorOffset), *first, (uint)(*end - *first));
				}
				// ReserveEdgeVector nulls the stale slots left after the free before it allocates
				// rightSize slots.
				if (ReserveEdgeVector(vector, rightSize))
				{
					*last = UninitializedCopyEdge(vector, rightFirst, rightLast, *first);
				}
			}
		}
		return vector;
	}

	/// <summary>
	/// Reset-then-allocate for EdgeItem slots. It returns false only for zero capacity, and
	/// oversized requests go to ThrowEdgeVectorLength.
	/// </summary>
	internal static unsafe bool ReserveEdgeVector(EdgeItemVector* vector, uint capacity)
	{
		EdgeItem** first = (EdgeItem**)((byte*)vector + VectorFirstOffset);
		EdgeItem** last = (EdgeItem**)((byte*)vector + VectorLastOffset);
		EdgeItem** end = (EdgeItem**)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetEdgeMaxSize(vector) < capacity)
		{
			ThrowEdgeVectorLength();
		}
		else
		{
			*first = AllocateEdgeBuffer((NativeCopyBlockC*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity;
		}
		return true;
	}

	/// <summary>
	/// Frees any EdgeItem buffer and leaves all three slots null, the same state ReserveEdgeVector
	/// starts from.
	/// </summary>
	internal static unsafe void ClearEdgeVector(EdgeItemVector* vector)
	{
		EdgeItem** first = (EdgeItem**)((byte*)vector + VectorFirstOffset);
		EdgeItem** last = (EdgeItem**)((byte*)vector + VectorLastOffset);
		EdgeItem** end = (EdgeItem**)((byte*)vector + VectorEndOffset);
		if (*first != null)
		{
			DestroyEdgeRange(vector, *first, *last);
			DeallocateEdgeBuffer((NativeCopyBlockC*)((byte*)vector + VectorAllocatorOffset), *first, (uint)(*end - *first));
		}
		*first = null;
		*last = null;
		*end = null;
	}

	internal static unsafe NativeCopyBlockC* GetEdgeAllocator(NativeCopyBlockC* allocator)
	{
		return allocator;
	}

	internal static unsafe NativeCopyBlockC* AssignEdgeAllocator(NativeCopyBlockC* allocator, NativeCopyBlockC* source)
	{
		return allocator;
	}

	/// <summary>
	/// ResItem64 slot count: end minus first, or zero with no buffer.
	/// </summary>
	internal static unsafe uint GetResItem64VectorSize(ResItem64Vector* vector)
	{
		ResItem64* first = *(ResItem64**)((byte*)vector + VectorFirstOffset);
		if (first == null)
		{
			return 0u;
		}
		ResItem64* end = *(ResItem64**)((byte*)vector + VectorEndOffset);
		return (uint)(end - first);
	}

	/// <summary>
	/// Begin and end both build ResItem64Bounds objects, from first and last respectively.
	/// </summary>
	internal static unsafe ResItem64Bounds* GetResItem64VectorBegin(ResItem64Vector* vector, ResItem64Bounds* result)
	{
		InitializeResItem64Bounds(result, *(ResItem64**)((byte*)vector + VectorFirstOffset), (_Container_base_aux*)vector);
		return result;
	}

	internal static unsafe ResItem64Bounds* GetResItem64VectorEnd(ResItem64Vector* vector, ResItem64Bounds* result)
	{
		InitializeResItem64Bounds(result, *(ResItem64**)((byte*)vector + VectorLastOffset), (_Container_base_aux*)vector);
		return result;
	}

	/// <summary>
	/// Reset-then-allocate for ResItem64 slots through NativeCopyBlockD, returning false only for
	/// zero capacity.
	/// </summary>
	internal static unsafe bool ReserveResItem64Vector(ResItem64Vector* vector, uint capacity)
	{
		ResItem64** first = (ResItem64**)((byte*)vector + VectorFirstOffset);
		ResItem64** last = (ResItem64**)((byte*)vector + VectorLastOffset);
		ResItem64** end = (ResItem64**)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetResItem64MaxSize(vector) < capacity)
		{
			ThrowResItem64VectorLength();
		}
		else
		{
			*first = AllocateResItem64Buffer((NativeCopyBlockD*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity;
		}
		return true;
	}

	internal static unsafe void DeallocateResItem64Range(ResItem64Vector* vector, ResItem64* first, ResItem64* last)
	{
		DestroyResItem64Range(first, last, (NativeCopyBlockD*)((byte*)vector + VectorAllocatorOffset));
	}

	internal static unsafe void ClearResItem64Vector(ResItem64Vector* vector)
	{
		ResItem64** first = (ResItem64**)((byte*)vector + VectorFirstOffset);
		ResItem64** last = (ResItem64**)((byte*)vector + VectorLastOffset);
		ResItem64** end = (ResItem64**)((byte*)vector + VectorEndOffset);
		if (*first != null)
		{
			DeallocateResItem64Range(vector, *first, *last);
			DeallocateResItem64Buffer((NativeCopyBlockD*)((byte*)vector + VectorAllocatorOffset), *first, (uint)(*end - *first));
		}
		*first = null;
		*last = null;
		*end = null;
	}

	/// <summary>
	/// Constructs count copies of *value from position and returns the new last, position + count.
	/// </summary>
	internal static unsafe ResItem64* FillResItem64Range(ResItem64Vector* vector, ResItem64* position, uint count, ResItem64* value)
	{
		UninitializedFillResItem64(position, count, value, (NativeCopyBlockD*)((byte*)vector + VectorAllocatorOffset));
		return position + count;
	}

	internal static unsafe NativeCopyBlockD* AssignResItem64Allocator(NativeCopyBlockD* allocator, NativeCopyBlockD* source)
	{
		return allocator;
	}

	internal static unsafe void DeallocateResItem64Buffer(NativeCopyBlockD* allocator, ResItem64* buffer, uint count)
	{
		delete(buffer);
	}

	/// <summary>
	/// Returns end minus first, the allocated FullResItem slots, or zero when first is null.
	/// </summary>
	internal static unsafe uint GetFullResVectorSize(FullResItemVector* vector)
	{
		FullResItem* first = *(FullResItem**)((byte*)vector + VectorFirstOffset);
		if (first == null)
		{
			return 0u;
		}
		FullResItem* end = *(FullResItem**)((byte*)vector + VectorEndOffset);
		return (uint)(end - first);
	}

	internal static unsafe FullResItemIterator* GetFullResVectorBegin(FullResItemVector* vector, FullResItemIterator* result)
	{
		InitializeFullResIterator(result, *(FullResItem**)((byte*)vector + VectorFirstOffset), (_Container_base_aux*)vector);
		return result;
	}

	internal static unsafe FullResItemIterator* GetFullResVectorEnd(FullResItemVector* vector, FullResItemIterator* result)
	{
		InitializeFullResIterator(result, *(FullResItem**)((byte*)vector + VectorLastOffset), (_Container_base_aux*)vector);
		return result;
	}

	/// <summary>
	/// Returns last minus first, the FullResItem elements in use; it has no null check.
	/// </summary>
	internal static unsafe uint GetFullResVectorCapacity(FullResItemVector* vector)
	{
		FullResItem* first = *(FullResItem**)((byte*)vector + VectorFirstOffset);
		FullResItem* last = *(FullResItem**)((byte*)vector + VectorLastOffset);
		return (uint)(last - first);
	}

	/// <summary>
	/// Reset-then-allocate for FullResItem slots, limited by GetFullResMaxSize.
	/// </summary>
	internal static unsafe bool ReserveFullResVector(FullResItemVector* vector, uint capacity)
	{
		FullResItem** first = (FullResItem**)((byte*)vector + VectorFirstOffset);
		FullResItem** last = (FullResItem**)((byte*)vector + VectorLastOffset);
		FullResItem** end = (FullResItem**)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetFullResMaxSize(vector) < capacity)
		{
			ThrowFullResVectorLength();
		}
		else
		{
			*first = AllocateFullResBuffer((NativeCopyBlockE*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity;
		}
		return true;
	}

	internal static unsafe void DeallocateFullResRange(FullResItemVector* vector, FullResItem* first, FullResItem* last)
	{
		DestroyFullResRange(first, last, (NativeCopyBlockE*)((byte*)vector + VectorAllocatorOffset));
	}

	/// <summary>
	/// Destroys, frees and nulls, in that order, so no slot ever points into a released block.
	/// </summary>
	internal static unsafe void ClearFullResVector(FullResItemVector* vector)
	{
		FullResItem** first = (FullResItem**)((byte*)vector + VectorFirstOffset);
		FullResItem** last = (FullResItem**)((byte*)vector + VectorLastOffset);
		FullResItem** end = (FullResItem**)((byte*)vector + VectorEndOffset);
		if (*first != null)
		{
			DeallocateFullResRange(vector, *first, *last);
			DeallocateFullResBuffer((NativeCopyBlockE*)((byte*)vector + VectorAllocatorOffset), *first, (uint)(*end - *first));
		}
		*first = null;
		*last = null;
		*end = null;
	}

	internal static unsafe NativeCopyBlockE* GetFullResAllocator(NativeCopyBlockE* allocator)
	{
		return allocator;
	}

	internal static unsafe NativeCopyBlockE* AssignFullResAllocator(NativeCopyBlockE* allocator, NativeCopyBlockE* source)
	{
		return allocator;
	}

	internal static unsafe void DeallocateFullResBuffer(NativeCopyBlockE* allocator, FullResItem* buffer, uint count)
	{
		delete(buffer);
	}

	/// <summary>
	/// AssignTreeIterator returns its first argument without reading the source, so result comes
	/// back as it was passed in.
	/// </summary>
	internal static unsafe NativeCopyBlockF* GetTreeHeadIterator(TreeHeader* tree, NativeCopyBlockF* result)
	{
		AssignTreeIterator(result, (NativeCopyBlockF*)((byte*)tree + TreeIteratorOffset));
		return result;
	}

	/// <summary>
	/// Returns result untouched; tree is not read.
	/// </summary>
	internal static unsafe TreeSentinel* GetTreeSentinel(TreeHeader* tree, TreeSentinel* result)
	{
		return result;
	}

	/// <summary>
	/// Requires InitializeTree to have run on tree, because the copied nodes are linked under
	/// tree's existing head node. The source's nodes are duplicated under that head and the count
	/// is copied. Leftmost and rightmost are then recomputed from the new root.
	/// </summary>
	internal static unsafe void CopyTreeFrom(TreeHeader* tree, TreeHeader* source)
	{
		void* head = *(void**)((byte*)tree + TreeHeadOffset);
		*(void**)GetTreeRoot(tree) = CopyTreeNodes(tree, *(void**)GetTreeRoot(source), head);
		*(int*)((byte*)tree + TreeSizeOffset) = (int)GetTreeCount(source);
		void* root = *(void**)GetTreeRoot(tree);
		// The nil flag on the root tells an empty copy, whose root is the head, from a populated
		// one. The empty case points both extremes back at the head, matching InitializeTree.
		if (*IsNilNode(root) == 0)
		{
			*(void**)GetTreeLeftmost(tree) = FindMinNode(root);
			*(void**)GetTreeRightmost(tree) = FindMaxNode(root);
		}
		else
		{
			*(void**)GetTreeLeftmost(tree) = *(void**)((byte*)tree + TreeHeadOffset);
			*(void**)GetTreeRightmost(tree) = *(void**)((byte*)tree + TreeHeadOffset);
		}
	}

	/// <summary>
	/// Builds the head node and marks it nil. Root, leftmost and rightmost all refer to it and the
	/// count is zero, the empty state that CopyTreeFrom also produces for an empty source.
	/// </summary>
	internal static unsafe void InitializeTree(TreeHeader* tree)
	{
		void* head = BuildHeadNode(tree);
		*(void**)((byte*)tree + TreeHeadOffset) = head;
		*IsNilNode(head) = 1;
		*(void**)GetTreeRoot(tree) = head;
		*(void**)GetTreeLeftmost(tree) = head;
		*(void**)GetTreeRightmost(tree) = head;
		*(int*)((byte*)tree + TreeSizeOffset) = 0;
	}

	internal static unsafe NativeCopyBlockF* AssignTreeIterator(NativeCopyBlockF* iterator, NativeCopyBlockF* source)
	{
		return iterator;
	}

	/// <summary>
	/// Iterators over this vector carry raw byte positions; each element spans
	/// PointerTripleItemSize bytes.
	/// </summary>
	internal static unsafe PointerTripleIterator* GetPointerTripleVectorBegin(PointerTripleVector* vector, PointerTripleIterator* result)
	{
		InitializePointerTripleIterator(result, *(byte**)((byte*)vector + VectorFirstOffset), (_Container_base_aux*)vector);
		return result;
	}

	internal static unsafe PointerTripleIterator* GetPointerTripleVectorEnd(PointerTripleVector* vector, PointerTripleIterator* result)
	{
		InitializePointerTripleIterator(result, *(byte**)((byte*)vector + VectorLastOffset), (_Container_base_aux*)vector);
		return result;
	}

	/// <summary>
	/// Example: last 72 bytes past first gives 72 / 24 = 3 elements.
	/// </summary>
	internal static unsafe uint GetPointerTripleVectorSize(PointerTripleVector* vector)
	{
		byte* first = *(byte**)((byte*)vector + VectorFirstOffset);
		byte* last = *(byte**)((byte*)vector + VectorLastOffset);
		return (uint)((last - first) / PointerTripleItemSize);
	}

	/// <summary>
	/// end is placed capacity times 24 bytes past first. Capacity 4 puts end 96 bytes along, while
	/// last stays at first.
	/// </summary>
	internal static unsafe bool ReservePointerTripleVector(PointerTripleVector* vector, uint capacity)
	{
		byte** first = (byte**)((byte*)vector + VectorFirstOffset);
		byte** last = (byte**)((byte*)vector + VectorLastOffset);
		byte** end = (byte**)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetPointerTripleMaxSize(vector) < capacity)
		{
			ThrowPointerTripleVectorLength();
		}
		else
		{
			*first = (byte*)AllocatePointerTripleBuffer((NativeCopyBlockG*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity * PointerTripleItemSize;
		}
		return true;
	}

	internal static unsafe void ClearPointerTripleVector(PointerTripleVector* vector)
	{
		byte** first = (byte**)((byte*)vector + VectorFirstOffset);
		byte** last = (byte**)((byte*)vector + VectorLastOffset);
		byte** end = (byte**)((byte*)vector + VectorEndOffset);
		if (*first != null)
		{
			DestroyPointerTripleRange(vector, *first, *last);
			// The free count turns the byte span back into elements; for example 96 bytes gives 4.
			DeallocatePointerTripleBuffer((NativeCopyBlockG*)((byte*)vector + VectorAllocatorOffset), *first, (uint)((*end - *first) / PointerTripleItemSize));
		}
		*first = null;
		*last = null;
		*end = null;
	}

	internal static unsafe NativeCopyBlockG* AssignPointerTripleAllocator(NativeCopyBlockG* allocator, NativeCopyBlockG* source)
	{
		return allocator;
	}

	/// <summary>
	/// Initializes the iterator through the bounds routine by reinterpreting it as a
	/// ResItem64Bounds.
	/// </summary>
	internal static unsafe ResItem64Iterator* InitializeResItem64Iterator(ResItem64Iterator* iterator, ResItem64* position, _Container_base_aux* owner)
	{
		InitializeResItem64Bounds((ResItem64Bounds*)iterator, position, owner);
		return iterator;
	}

	/// <summary>
	/// The same reset-then-allocate steps, limited by GetMaxSize and allocated by AllocateBlock.
	/// end is placed capacity times 28 bytes past first, so capacity 3 puts it 84 bytes along.
	/// </summary>
	internal static unsafe bool ReserveTripleWideVector(QueryVector* vector, uint capacity)
	{
		byte** first = (byte**)((byte*)vector + VectorFirstOffset);
		byte** last = (byte**)((byte*)vector + VectorLastOffset);
		byte** end = (byte**)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetMaxSize(vector) < capacity)
		{
			ThrowQueryVectorLength();
		}
		else
		{
			*first = (byte*)AllocateBlock((QueryVectorBase*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity * QueryItemSize;
		}
		return true;
	}

	/// <summary>
	/// end minus first in KeyEntry units, or zero with no buffer.
	/// </summary>
	internal static unsafe uint GetTripleVectorSize(KeyVector* vector)
	{
		KeyEntry* first = *(KeyEntry**)((byte*)vector + VectorFirstOffset);
		if (first == null)
		{
			return 0u;
		}
		KeyEntry* end = *(KeyEntry**)((byte*)vector + VectorEndOffset);
		return (uint)(end - first);
	}

	/// <summary>
	/// last minus first, the KeyEntry elements in use.
	/// </summary>
	internal static unsafe uint GetTripleVectorCapacity(KeyVector* vector)
	{
		KeyEntry* first = *(KeyEntry**)((byte*)vector + VectorFirstOffset);
		KeyEntry* last = *(KeyEntry**)((byte*)vector + VectorLastOffset);
		return (uint)(last - first);
	}

	/// <summary>
	/// Reset-then-allocate for KeyEntry slots, limited by GetKeyMaxSize.
	/// </summary>
	internal static unsafe bool ReserveTripleVector(KeyVector* vector, uint capacity)
	{
		KeyEntry** first = (KeyEntry**)((byte*)vector + VectorFirstOffset);
		KeyEntry** last = (KeyEntry**)((byte*)vector + VectorLastOffset);
		KeyEntry** end = (KeyEntry**)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetKeyMaxSize(vector) < capacity)
		{
			ThrowKeyVectorLength();
		}
		else
		{
			*first = AllocateKeyBuffer((KeyVectorBase*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity;
		}
		return true;
	}

	internal static unsafe void DeallocateTripleRange(KeyVector* vector, KeyEntry* first, KeyEntry* last)
	{
		DestroyKeyRange(first, last, (KeyVectorBase*)((byte*)vector + VectorAllocatorOffset));
	}

	/// <summary>
	/// count is not used; delete releases the KeyEntry block.
	/// </summary>
	internal static unsafe void DeallocateTripleBuffer(KeyVectorBase* allocator, KeyEntry* buffer, uint count)
	{
		delete(buffer);
	}

	/// <summary>
	/// end minus first, or zero when no buffer exists. CopyAssignWideVector uses it as the room
	/// limit before reallocating.
	/// </summary>
	internal static unsafe uint GetWideVectorCapacity(UShortVector* vector)
	{
		ushort* first = *(ushort**)((byte*)vector + VectorFirstOffset);
		if (first == null)
		{
			return 0u;
		}
		ushort* end = *(ushort**)((byte*)vector + VectorEndOffset);
		return (uint)(end - first);
	}

	/// <summary>
	/// Reset-then-allocate for ushort slots. CopyAssignWideVector calls it only after freeing, so
	/// the nulling drops only freed pointers.
	/// </summary>
	internal static unsafe bool ReserveWideVector(UShortVector* vector, uint capacity)
	{
		ushort** first = (ushort**)((byte*)vector + VectorFirstOffset);
		ushort** last = (ushort**)((byte*)vector + VectorLastOffset);
		ushort** end = (ushort**)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetWideMaxSize(vector) < capacity)
		{
			ThrowWideVectorLength();
		}
		else
		{
			*first = AllocateWideBuffer((WideBufferAllocator*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity;
		}
		return true;
	}

	internal static unsafe void DeallocateWideRange(UShortVector* vector, ushort* first, ushort* last)
	{
		DestroyWideRange(first, last, (WideBufferAllocator*)((byte*)vector + VectorAllocatorOffset));
	}

	internal static unsafe void DeallocateWideBuffer(WideBufferAllocator* allocator, ushort* buffer, uint count)
	{
		delete(buffer);
	}

	/// <summary>
	/// GetHandleVectorSize counts slots up to end, and GetHandleVectorCapacity counts elements up
	/// to last. CopyAssignPointerVector and GetPointerElementAt rely on that split.
	/// </summary>
	internal static unsafe uint GetHandleVectorSize(PointerVector* vector)
	{
		_eStrType* first = *(_eStrType**)((byte*)vector + VectorFirstOffset);
		if (first == null)
		{
			return 0u;
		}
		_eStrType* end = *(_eStrType**)((byte*)vector + VectorEndOffset);
		return (uint)(end - first);
	}

	internal static unsafe uint GetHandleVectorCapacity(PointerVector* vector)
	{
		_eStrType* first = *(_eStrType**)((byte*)vector + VectorFirstOffset);
		_eStrType* last = *(_eStrType**)((byte*)vector + VectorLastOffset);
		return (uint)(last - first);
	}

	/// <summary>
	/// Reset-then-allocate for _eStrType slots through PointerBufferAllocator, with
	/// ThrowHandleVectorLength for oversized requests.
	/// </summary>
	internal static unsafe bool ReserveHandleVector(PointerVector* vector, uint capacity)
	{
		_eStrType** first = (_eStrType**)((byte*)vector + VectorFirstOffset);
		_eStrType** last = (_eStrType**)((byte*)vector + VectorLastOffset);
		_eStrType** end = (_eStrType**)((byte*)vector + VectorEndOffset);
		*first = null;
		*last = null;
		*end = null;
		if (capacity == 0u)
		{
			return false;
		}
		if (GetHandleMaxSize(vector) < capacity)
		{
			ThrowHandleVectorLength();
		}
		else
		{
			*first = AllocateHandleBuffer((PointerBufferAllocator*)((byte*)vector + VectorAllocatorOffset), capacity);
			*last = *first;
			*end = *first + capacity;
		}
		return true;
	}

	/// <summary>
	/// Destroys the _eStrType elements in [first, last) through the vector's allocator; the block
	/// itself stays allocated.
	/// </summary>
	internal static unsafe void DeallocateHandleRange(PointerVector* vector, _eStrType* first, _eStrType* last)
	{
		DestroyHandleRange(first, last, (PointerBufferAllocator*)((byte*)vector + VectorAllocatorOffset));
	}

	internal static unsafe void DeallocateHandleBuffer(PointerBufferAllocator* allocator, _eStrType* buffer, uint count)
	{
		delete(buffer);
	}
}
