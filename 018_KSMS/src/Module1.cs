/*
 * Pointer-level helpers over fixed byte layouts: a vector of 28-byte QueryEntry elements with
 * container-checked iterators, copy and delete routines for exception records that share a
 * BaseException prefix, and accessors for text stores, FRI records, edge items and search-result
 * records. Every field is reached by a byte offset from the object pointer, so each helper relies
 * on the layout the rest of the module uses. Vectors keep their begin pointer at +12 and their end
 * pointer at +16, and iterators keep their element pointer at +4. The delete helpers share one
 * pattern: destroy in place, then free the storage only when bit 0 of the flag argument is set.
 */
using System;
using System.Runtime.InteropServices;

using FoX;
using FoX.Care2;

using std;

internal partial class Module1
{
	/// <summary>
	/// Builds an iterator over the first element (the begin pointer at +12) and binds it to this
	/// vector, so later comparisons can check that both iterators belong to the same container.
	/// </summary>
	internal unsafe static QueryIterator *GetBeginIterator(QueryVector *_This, QueryIterator *_Result)
	{
		Module1.InitIterator(_Result, *(QueryEntry**)((byte*)_This + 12), (_Container_base_aux*)_This);
		return _Result;
	}

	/// <summary>
	/// Same as GetBeginIterator but uses the end pointer at +16, which points one past the last
	/// element.
	/// </summary>
	internal unsafe static QueryIterator *GetEndIterator(QueryVector *_This, QueryIterator *_Result)
	{
		Module1.InitIterator(_Result, *(QueryEntry**)((byte*)_This + 16), (_Container_base_aux*)_This);
		return _Result;
	}

	internal unsafe static uint GetElementCount(QueryVector *_This)
	{
		// Elements are 28 bytes, so the count is the byte span divided by 28; with begin 1000 and
		// end 1084 this returns 3. An empty vector has begin equal to end and gives 0.
		return (uint)((*(int*)((byte*)_This + 16) - *(int*)((byte*)_This + 12)) / 28);
	}

	/// <summary>
	/// Constructs _Count copies of _Val in raw storage starting at _Ptr, using the allocator part
	/// at +8, and returns the address just past the last one (_Ptr + _Count * 28).
	/// </summary>
	internal unsafe static QueryEntry *FillUninitialized(QueryVector *_This, QueryEntry *_Ptr, uint _Count, QueryEntry *_Val)
	{
		Module1.FillCountUninitialized(_Ptr, _Count, _Val, (QueryVectorBase*)((byte*)_This + 8));
		return (QueryEntry*)((byte*)_Ptr + (int)(_Count * 28U));
	}

	internal unsafe static void DestroyRange(QueryVector *_This, QueryEntry *_First, QueryEntry *_Last)
	{
		Module1.DestroyRangeImpl(_First, _Last, (QueryVectorBase*)((byte*)_This + 8));
	}

	/// <summary>
	/// Thin wrapper that reuses the const-iterator setup, because both iterator kinds share one
	/// layout.
	/// </summary>
	internal unsafe static QueryIterator *InitIterator(QueryIterator *_This, QueryEntry *_Ptr, _Container_base_aux *_Pvector)
	{
		Module1.InitIteratorWithContainer((QueryConstIterator*)_This, _Ptr, _Pvector);
		return _This;
	}

	/// <summary>
	/// Both iterators must be bound to the same container, or the mismatch is reported through
	/// _invalid_parameter_noinfo. The result is in elements: pointers at 1056 and 1000 give 2.
	/// </summary>
	internal unsafe static int IteratorDifference(QueryConstIterator *_This, QueryConstIterator *_Right)
	{
		if (!Module1.HasContainer((_Iterator_base_aux*)_This) || !Module1.IsSameContainer((_Iterator_base_aux*)_This, (_Iterator_base_aux*)_Right))
		{
			_invalid_parameter_noinfo();
		}
		return (*(int*)((byte*)_This + 4) - *(int*)((byte*)_Right + 4)) / 28;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IteratorNotEquals(QueryConstIterator *_This, QueryConstIterator *_Right)
	{
		return !Module1.IteratorEquals(_This, _Right);
	}

	/// <summary>
	/// Delegates to the allocator part at +8. The answer is a constant that does not depend on the
	/// vector's contents.
	/// </summary>
	internal unsafe static uint GetMaxSize(QueryVector *_This)
	{
		return Module1.GetMaxElementCapacity((QueryVectorBase*)((byte*)_This + 8));
	}

	/// <summary>
	/// _Count is not used; the whole block is released with delete.
	/// </summary>
	internal unsafe static void DeallocateBlock(QueryVectorBase *_This, QueryEntry *_Ptr, uint _Count)
	{
		delete((void*)_Ptr);
	}

	internal unsafe static QueryEntry *AllocateBlock(QueryVectorBase *_This, uint _Count)
	{
		return Module1.AllocateEntries(_Count, 0);
	}

	internal unsafe static QueryIterator *OffsetIterator(QueryIterator *_This, int _Off)
	{
		Module1.AdvanceIterator((QueryConstIterator*)_This, _Off);
		return _This;
	}

	/// <summary>
	/// The base is cleared before validation so the iterator never keeps an old container link. The
	/// range check includes the end pointer, so a one-past-the-end iterator is accepted, while a
	/// null container or a pointer outside [begin, end] is reported. Only after the check are the
	/// container and the element pointer at +4 stored.
	/// </summary>
	internal unsafe static QueryConstIterator *InitIteratorWithContainer(QueryConstIterator *_This, QueryEntry *_Ptr, _Container_base_aux *_Pvector)
	{
		Module1.ClearIteratorBase((QueryIteratorBase*)_This);
		if (_Pvector == null || *(QueryEntry**)((byte*)_Pvector + 12) > _Ptr || _Ptr > *(QueryEntry**)((byte*)_Pvector + 16))
		{
			_invalid_parameter_noinfo();
		}
		Module1.AdoptContainer((_Iterator_base_aux*)_This, _Pvector);
		*(QueryEntry**)((byte*)_This + 4) = _Ptr;
		return _This;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IteratorEquals(QueryConstIterator *_This, QueryConstIterator *_Right)
	{
		// Equality is defined only between iterators of the same container; a mismatch is reported
		// before the element pointers at +4 are compared.
		if (!Module1.HasContainer((_Iterator_base_aux*)_This) || !Module1.IsSameContainer((_Iterator_base_aux*)_This, (_Iterator_base_aux*)_Right))
		{
			_invalid_parameter_noinfo();
		}
		return *(int*)((byte*)_This + 4) == *(int*)((byte*)_Right + 4);
	}

	internal unsafe static QueryIteratorBase *ClearIteratorBase(QueryIteratorBase *_This)
	{
		Module1.ClearIteratorCore((QueryIteratorCore*)_This);
		return _This;
	}

	internal unsafe static QueryIteratorCore *ClearIteratorCore(QueryIteratorCore *_This)
	{
		Module1.ResetIteratorAux((_Iterator_base_aux*)_This);
		return _This;
	}

	internal unsafe static uint GetMaxElementCapacity(QueryVectorBase *_This)
	{
		// Math.Max with 1 never changes this constant, so it is always the value returned.
		return Math.Max(153391689U, 1U);
	}

	/// <summary>
	/// Checks the move before committing it: the target is the current pointer plus _Off * 28, and
	/// it must stay within the container's [begin, end] range. From pointer 1000 with _Off 2 the
	/// target is 1056. The stored pointer is updated only after the check.
	/// </summary>
	internal unsafe static QueryConstIterator *AdvanceIterator(QueryConstIterator *_This, int _Off)
	{
		if (!Module1.HasContainer((_Iterator_base_aux*)_This))
		{
			_invalid_parameter_noinfo();
		}
		// Converting to uint makes the bounds test an unsigned address comparison.
		uint target = (uint)(*(int*)((byte*)_This + 4) + _Off * 28);
		if (target > (uint)(*(int*)((byte*)Module1.GetIteratorContainer((_Iterator_base_aux*)_This) + 16)) || target < (uint)(*(int*)((byte*)Module1.GetIteratorContainer((_Iterator_base_aux*)_This) + 12)))
		{
			_invalid_parameter_noinfo();
		}
		*(int*)((byte*)_This + 4) = *(int*)((byte*)_This + 4) + _Off * 28;
		return _This;
	}

	internal unsafe static QueryEntry *CopyUninitialized(QueryVector *_This, QueryEntry *_First, QueryEntry *_Last, QueryEntry *_Ptr)
	{
		return Module1.CopyRangeUninitialized(_First, _Last, _Ptr, (QueryVectorBase*)((byte*)_This + 8));
	}

	/// <summary>
	/// Unwrapping is the identity here: the stored element pointer is returned unchanged.
	/// </summary>
	internal unsafe static QueryEntry *UnwrapIterator(QueryEntry **_It)
	{
		_Unchanged_checked_iterator_base_type_tag tag = default(_Unchanged_checked_iterator_base_type_tag);
		return Module1.UnwrapIteratorChecked(_It, tag);
	}

	internal unsafe static random_access_iterator_tag *GetRandomAccessTag(random_access_iterator_tag *_Result, QueryEntry **_First, QueryEntry **_Last)
	{
		return _Result;
	}

	internal unsafe static _Nonscalar_ptr_iterator_tag GetNonscalarTag(QueryEntry **_First, QueryEntry **_Last)
	{
		return default(_Nonscalar_ptr_iterator_tag);
	}

	/// <summary>
	/// Destroys each 28-byte element in [_First, _Last) in place. The storage itself stays
	/// allocated, because DestroyAt ends in ReleaseBlock with flag 0.
	/// </summary>
	internal unsafe static void DestroyRangeImpl(QueryEntry *_First, QueryEntry *_Last, QueryVectorBase *_Al, _Nonscalar_ptr_iterator_tag __AnonymousParameter3)
	{
		while (_First != _Last)
		{
			Module1.DestroyAt(_Al, _First);
			_First = (QueryEntry*)((byte*)_First + 28);
		}
	}

	/// <summary>
	/// Assigns _Val to every element already constructed in the range; it does not construct new
	/// ones.
	/// </summary>
	internal unsafe static void FillRange(QueryEntry *_First, QueryEntry *_Last, QueryEntry *_Val)
	{
		while (_First != _Last)
		{
			Module1.ShiftStreamIn(_First, _Val);
			_First = (QueryEntry*)((byte*)_First + 28);
		}
	}

	internal unsafe static _Swap_move_tag GetSwapMoveTag(QueryEntry **_First)
	{
		return default(_Swap_move_tag);
	}

	internal unsafe static void ConstructAt(QueryVectorBase *__AnonymousParameter0, QueryEntry *_Ptr, QueryEntry *_Val)
	{
		Module1.ConstructEntry(_Ptr, _Val);
	}

	internal unsafe static void DestroyAt(QueryVectorBase *__AnonymousParameter0, QueryEntry *_Ptr)
	{
		Module1.DestroyElement(_Ptr);
	}

	internal unsafe static QueryEntry *UnwrapIteratorChecked(QueryEntry **_It, _Unchanged_checked_iterator_base_type_tag __AnonymousParameter1)
	{
		return *_It;
	}

	/// <summary>
	/// Assigns element by element from the front and returns the destination address just past the
	/// last element written. An empty source range returns _Dest unchanged.
	/// </summary>
	internal unsafe static QueryEntry *CopyRangeForward(QueryEntry *_First, QueryEntry *_Last, QueryEntry *_Dest, forward_iterator_tag __AnonymousParameter3, _Nonscalar_ptr_iterator_tag __AnonymousParameter4, _Range_checked_iterator_tag __AnonymousParameter5)
	{
		while (_First != _Last)
		{
			Module1.ShiftStreamIn(_Dest, _First);
			_Dest = (QueryEntry*)((byte*)_Dest + 28);
			_First = (QueryEntry*)((byte*)_First + 28);
		}
		return _Dest;
	}

	/// <summary>
	/// Walks from the back so that a destination overlapping the right side of the source is
	/// written before its source slots are reached. Returns the start of the written range. Each
	/// step goes through SwapElements, which here ends in AssignStream.
	/// </summary>
	internal unsafe static QueryEntry *MoveRangeBackward(QueryEntry *_First, QueryEntry *_Last, QueryEntry *_Dest, forward_iterator_tag __AnonymousParameter3, _Swap_move_tag __AnonymousParameter4, _Range_checked_iterator_tag __AnonymousParameter5)
	{
		while (_First != _Last)
		{
			_Last = (QueryEntry*)((byte*)_Last - 28);
			_Dest = (QueryEntry*)((byte*)_Dest - 28);
			Module1.SwapElements(_Dest, _Last);
		}
		return _Dest;
	}

	/// <summary>
	/// Flag 0 destroys the stream contents without freeing the memory, which stays owned by the
	/// vector's block.
	/// </summary>
	internal unsafe static void DestroyElement(QueryEntry *_Ptr)
	{
		Module1.ReleaseBlock(_Ptr, 0U);
	}

	internal unsafe static void* ReleaseBlock(QueryEntry *_This, uint a2)
	{
		Module1.DestroyStream(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	internal unsafe static void SwapElements(QueryEntry *_Left, QueryEntry *_Right)
	{
		Module1.SwapValues(_Left, _Right);
	}

	internal unsafe static void SwapValues(QueryEntry *_Left, QueryEntry *_Right)
	{
		Module1.AssignStream(_Left, _Right);
	}

	/// <summary>
	/// The aux pointers are exchanged first, and SwapAuxOwners then receives the already exchanged
	/// values. Reversing the two calls would hand it the old pairing.
	/// </summary>
	internal unsafe static void SwapContainers(_Container_base_aux *_This, _Container_base_aux *_Right)
	{
		Module1.SwapAuxPointers((_Aux_cont**)_This, (_Aux_cont**)_Right);
		Module1.SwapAuxOwners(*(_Aux_cont**)_This, *(_Aux_cont**)_Right);
	}

	internal unsafe static void SwapAuxPointers(_Aux_cont **_Left, _Aux_cont **_Right)
	{
		// Swapping a slot with itself is skipped.
		if (_Left != _Right)
		{
			_Aux_cont *saved = *_Left;
			*_Left = *_Right;
			*_Right = saved;
		}
	}

	internal unsafe static int GetErrorCode(BaseException *_This)
	{
		return *(int*)((byte*)_This + 8);
	}

	/// <summary>
	/// Copies the two int fields at +4 and +8 (the second is the one GetErrorCode returns) and
	/// assigns the stream member at +12. Every derived Copy helper calls this first and then copies
	/// its own fields, which start at +40.
	/// </summary>
	internal unsafe static BaseException *CopyBaseException(BaseException *_L0, BaseException *_R1)
	{
		*(int*)((byte*)_L0 + 4) = *(int*)((byte*)_R1 + 4);
		*(int*)((byte*)_L0 + 8) = *(int*)((byte*)_R1 + 8);
		Module1.ShiftStreamIn((QueryEntry*)((byte*)_L0 + 12), (QueryEntry*)((byte*)_R1 + 12));
		return _L0;
	}

	/// <summary>
	/// Bit 0 of a2 decides whether the memory is freed after the destructor runs; either way the
	/// same pointer is returned.
	/// </summary>
	internal unsafe static void* DeleteBaseException(BaseException *_This, uint a2)
	{
		Module1.DestroyBaseException(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	/// <summary>
	/// The index and limit of an out-of-bounds record sit right after the shared prefix, at +40 and
	/// +44.
	/// </summary>
	internal unsafe static int GetBoundsIndex(OutOfBoundsException *_This)
	{
		return *(int*)((byte*)_This + 40);
	}

	internal unsafe static int GetBoundsLimit(OutOfBoundsException *_This)
	{
		return *(int*)((byte*)_This + 44);
	}

	internal unsafe static OutOfBoundsException *CopyOutOfBounds(OutOfBoundsException *_L0, OutOfBoundsException *_R1)
	{
		Module1.CopyBaseException((BaseException*)_L0, (BaseException*)_R1);
		*(int*)((byte*)_L0 + 40) = *(int*)((byte*)_R1 + 40);
		*(int*)((byte*)_L0 + 44) = *(int*)((byte*)_R1 + 44);
		return _L0;
	}

	internal unsafe static void* DeleteOutOfBounds(OutOfBoundsException *_This, uint a2)
	{
		Module1.DestroyOutOfBounds(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	/// <summary>
	/// Besides the shared prefix, copies only the stream member at +40.
	/// </summary>
	internal unsafe static XMLFormatException *CopyXmlFormatError(XMLFormatException *_L0, XMLFormatException *_R1)
	{
		Module1.CopyBaseException((BaseException*)_L0, (BaseException*)_R1);
		Module1.ShiftStreamIn((QueryEntry*)((byte*)_L0 + 40), (QueryEntry*)((byte*)_R1 + 40));
		return _L0;
	}

	internal unsafe static void* DeleteXmlFormatError(XMLFormatException *_This, uint a2)
	{
		Module1.DestroyXmlFormatError(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	/// <summary>
	/// Returns the address of the embedded path member, not a copy, so writes through it change the
	/// exception itself.
	/// </summary>
	internal unsafe static QueryEntry *GetFileIoPath(FileIOException *_This)
	{
		return (QueryEntry*)((byte*)_This + 44);
	}

	/// <summary>
	/// The int at +40 is copied before the path stream at +44 is assigned.
	/// </summary>
	internal unsafe static FileIOException *CopyFileIoError(FileIOException *_L0, FileIOException *_R1)
	{
		Module1.CopyBaseException((BaseException*)_L0, (BaseException*)_R1);
		*(int*)((byte*)_L0 + 40) = *(int*)((byte*)_R1 + 40);
		Module1.ShiftStreamIn((QueryEntry*)((byte*)_L0 + 44), (QueryEntry*)((byte*)_R1 + 44));
		return _L0;
	}

	internal unsafe static void* DeleteFileIoError(FileIOException *_This, uint a2)
	{
		Module1.DestroyFileIoError(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	/// <summary>
	/// This record adds no fields beyond the shared prefix.
	/// </summary>
	internal unsafe static UserCanceledException *CopyUserCancelError(UserCanceledException *_L0, UserCanceledException *_R1)
	{
		Module1.CopyBaseException((BaseException*)_L0, (BaseException*)_R1);
		return _L0;
	}

	internal unsafe static void* DeleteUserCancelError(UserCanceledException *_This, uint a2)
	{
		Module1.DestroyUserCanceled(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	/// <summary>
	/// The structured, Windows-operation and Care records each add one int at +40, copied after the
	/// shared prefix.
	/// </summary>
	internal unsafe static StructuredException *CopyStructuredError(StructuredException *_L0, StructuredException *_R1)
	{
		Module1.CopyBaseException((BaseException*)_L0, (BaseException*)_R1);
		*(int*)((byte*)_L0 + 40) = *(int*)((byte*)_R1 + 40);
		return _L0;
	}

	internal unsafe static void* DeleteStructuredError(StructuredException *_This, uint a2)
	{
		Module1.DestroyStructuredException(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	internal unsafe static WinOperationException *CopyWinOperationError(WinOperationException *_L0, WinOperationException *_R1)
	{
		Module1.CopyBaseException((BaseException*)_L0, (BaseException*)_R1);
		*(int*)((byte*)_L0 + 40) = *(int*)((byte*)_R1 + 40);
		return _L0;
	}

	internal unsafe static void* DeleteWinOperationError(WinOperationException *_This, uint a2)
	{
		Module1.DestroyWinOperation(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	internal unsafe static CareException *CopyCareError(CareException *_L0, CareException *_R1)
	{
		Module1.CopyBaseException((BaseException*)_L0, (BaseException*)_R1);
		*(int*)((byte*)_L0 + 40) = *(int*)((byte*)_R1 + 40);
		return _L0;
	}

	internal unsafe static void* DeleteCareError(CareException *_This, uint a2)
	{
		Module1.DestroyCareException(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	/// <summary>
	/// The text pointer starts null; ReleaseTextItem and GetTextLength both read it.
	/// </summary>
	internal unsafe static TextItem *InitTextItem(TextItem *_This)
	{
		*(char**)_This = null;
		return _This;
	}

	internal unsafe static void ReleaseTextItem(TextItem *_This)
	{
		// The pointer is reset after free, so calling release twice frees only once.
		if (*(char**)_This != null)
		{
			free((void*)*(char**)_This);
			*(char**)_This = null;
		}
	}

	internal unsafe static uint GetTextLength(TextItem *_This)
	{
		return wcslen(*(char**)_This);
	}

	/// <summary>
	/// The length is narrowed to ushort, so text longer than 65535 characters reports its length
	/// modulo 65536 (70000 characters give 4464).
	/// </summary>
	internal unsafe static char *GetTextWithSize(TextItem *_This, ushort *psize)
	{
		*psize = (ushort)wcslen(*(char**)_This);
		return *(char**)_This;
	}

	internal unsafe static uint GetTextStoreSize(TextStore *_This)
	{
		// Falls back to the int vector at +24 only when the text item vector is empty; if both are
		// empty the result is 0.
		uint num = Module1.GetTextItemVectorSize((IntVector*)_This);
		uint num2;
		if (num > 0U)
		{
			num2 = num;
		}
		else
		{
			num = Module1.GetIntVectorSize((IntPtrVector*)((byte*)_This + 24));
			num2 = num;
		}
		return num2;
	}

	internal unsafe static uint GetTextLengthAt(TextStore *_This, uint which)
	{
		uint result;
		// A null buffer pointer at +48 selects the text item vector; otherwise the length comes
		// from ReadTextByte on that buffer.
		if (*(int*)((byte*)_This + 48) == 0)
		{
			result = Module1.GetTextLength(*(TextItem**)Module1.GetTextItemAt((IntVector*)_This, which));
		}
		else
		{
			result = Module1.ReadTextByte(_This, *(TextBuffer**)((byte*)_This + 48), which);
		}
		return result;
	}

	/// <summary>
	/// Both vectors are assigned, but the buffer field at +48 is copied as a raw pointer value, so
	/// both stores then refer to the same buffer.
	/// </summary>
	internal unsafe static TextStore *CopyTextStore(TextStore *_This, TextStore *_L0)
	{
		Module1.AssignTextItemVector((IntVector*)_This, (IntVector*)_L0);
		Module1.AssignIntVector((IntPtrVector*)((byte*)_This + 24), (IntPtrVector*)((byte*)_L0 + 24));
		*(int*)((byte*)_This + 48) = *(int*)((byte*)_L0 + 48);
		return _This;
	}

	internal unsafe static void* DeleteTextItem(TextItem *_This, uint a2)
	{
		Module1.ReleaseTextItem(_This);
		if ((a2 & 1U) != 0U)
		{
			delete((void*)_This);
		}
		return (void*)_This;
	}

	/// <summary>
	/// Packs both indices into one 32-bit word: WordIndex keeps its low 9 bits (0 to 511) and
	/// RecIndex its low 23 bits, shifted left by 9. WordIndex 5 with RecIndex 3 gives 3 &lt;&lt; 9
	/// | 5 = 1541. Each line keeps the other part's bits, so the two writes do not disturb each
	/// other.
	/// </summary>
	internal unsafe static void SetRwIndex(RWIndex_t *_This, uint WordIndex, uint RecIndex)
	{
		Module1.SetFlags(WordIndex, RecIndex);
		*(int*)_This = (*(int*)_This & -512) | ((int)WordIndex & 511);
		*(int*)_This = (*(int*)_This & 511) | (((int)RecIndex & 8388607) << 9);
	}

	/// <summary>
	/// FRI fields layout: ushorts at 0, 2 and 4 and a byte at 6. Reset zeroes all four.
	/// </summary>
	internal unsafe static void ResetFriFields(_sFRIFields *m)
	{
		*(short*)((byte*)m + 2) = 0;
		*(short*)m = 0;
		*(sbyte*)((byte*)m + 6) = 0;
		*(short*)((byte*)m + 4) = 0;
	}

	internal unsafe static void CopyFriFields(_sFRIFields *m, _sFRIFields *ss)
	{
		*(ushort*)m = *(ushort*)ss;
		*(ushort*)((byte*)m + 2) = *(ushort*)((byte*)ss + 2);
		*(ushort*)((byte*)m + 4) = *(ushort*)((byte*)ss + 4);
		*((byte*)m + 6) = *((byte*)ss + 6);
	}

	internal unsafe static _sFRIFields *ConstructFriFields(_sFRIFields *m)
	{
		Module1.ResetFriFields(m);
		return m;
	}

	internal unsafe static _sFRIFields *AssignFriFields(_sFRIFields *m, _sFRIFields *ss)
	{
		Module1.CopyFriFields(m, ss);
		return m;
	}

	internal unsafe static void DestroyFriFields(_sFRIFields *m)
	{
	}

	/// <summary>
	/// Two floats at offsets 0 and 4.
	/// </summary>
	internal unsafe static void ResetFriWeights(_sFRIWeights *w)
	{
		*(float*)w = 0f;
		*(float*)((byte*)w + 4) = 0f;
	}

	internal unsafe static void CopyFriWeights(_sFRIWeights *w, _sFRIWeights *ww)
	{
		*(float*)w = *(float*)ww;
		*(float*)((byte*)w + 4) = *(float*)((byte*)ww + 4);
	}

	internal unsafe static _sFRIWeights *ConstructFriWeights(_sFRIWeights *w)
	{
		Module1.ResetFriWeights(w);
		return w;
	}

	internal unsafe static _sFRIWeights *AssignFriWeights(_sFRIWeights *w, _sFRIWeights *ww)
	{
		Module1.CopyFriWeights(w, ww);
		return w;
	}

	internal unsafe static void DestroyFriWeights(_sFRIWeights *w)
	{
	}

	/// <summary>
	/// A ushort at 0, an int at 4 and bytes at 8 and 9; the bytes from 2 to 3 are neither written
	/// nor copied.
	/// </summary>
	internal unsafe static void ResetFriScores(_sFRIScores *m)
	{
		*(short*)m = 0;
		*(int*)((byte*)m + 4) = 0;
		*(sbyte*)((byte*)m + 9) = 0;
		*(sbyte*)((byte*)m + 8) = 0;
	}

	internal unsafe static void CopyFriScores(_sFRIScores *m, _sFRIScores *ss)
	{
		*(ushort*)m = *(ushort*)ss;
		*(int*)((byte*)m + 4) = *(int*)((byte*)ss + 4);
		*((byte*)m + 8) = *((byte*)ss + 8);
		*((byte*)m + 9) = *((byte*)ss + 9);
	}

	internal unsafe static _sFRIScores *ConstructFriScores(_sFRIScores *m)
	{
		Module1.ResetFriScores(m);
		return m;
	}

	internal unsafe static _sFRIScores *AssignFriScores(_sFRIScores *m, _sFRIScores *ss)
	{
		Module1.CopyFriScores(m, ss);
		return m;
	}

	internal unsafe static void DestroyFriScores(_sFRIScores *m)
	{
	}

	/// <summary>
	/// Edge item layout: field at 0, subfield at 2, index at 4, match flag at 6, weight at 8, score
	/// at 12, scaled weight at 16, offset at 20, flag B at 24 and flag A at 25.
	/// </summary>
	internal unsafe static void SetEdgeField(EdgeItem *edge, ushort field)
	{
		*(ushort*)edge = field;
	}

	internal unsafe static ushort GetEdgeField(EdgeItem *edge)
	{
		return *(ushort*)edge;
	}

	internal unsafe static void SetEdgeSubfield(EdgeItem *edge, ushort subfield)
	{
		*(ushort*)((byte*)edge + 2) = subfield;
	}

	internal unsafe static ushort GetEdgeSubfield(EdgeItem *edge)
	{
		return *(ushort*)((byte*)edge + 2);
	}

	internal unsafe static void SetEdgeIndex(EdgeItem *edge, ushort fi)
	{
		*(ushort*)((byte*)edge + 4) = fi;
	}

	internal unsafe static ushort GetEdgeIndex(EdgeItem *edge)
	{
		return *(ushort*)((byte*)edge + 4);
	}

	internal unsafe static void SetEdgeMatchFlag(EdgeItem *edge, byte ma)
	{
		*((byte*)edge + 6) = ma;
	}

	internal unsafe static byte GetEdgeMatchFlag(EdgeItem *edge)
	{
		return *((byte*)edge + 6);
	}

	internal unsafe static void SetEdgeWeight(EdgeItem *edge, float ww)
	{
		*(float*)((byte*)edge + 8) = ww;
	}

	internal unsafe static float GetEdgeWeight(EdgeItem *edge)
	{
		return *(float*)((byte*)edge + 8);
	}

	internal unsafe static void SetEdgeScore(EdgeItem *edge, float ww)
	{
		*(float*)((byte*)edge + 12) = ww;
	}

	internal unsafe static float GetEdgeScore(EdgeItem *edge)
	{
		return *(float*)((byte*)edge + 12);
	}

	/// <summary>
	/// Stores the weight as a fixed-point ushort: Floor(ww * 50000) keeps its low 16 bits, so 0.5
	/// is stored as 25000. Values of 1.31072 or more wrap modulo 65536, and negative values do not
	/// round-trip.
	/// </summary>
	internal unsafe static void SetEdgeScaledWeight(EdgeItem *edge, float ww)
	{
		*(short*)((byte*)edge + 16) = (short)((int)(uint)Math.Floor(ww * 50000.0) & 65535);
	}

	internal unsafe static float GetEdgeScaledWeight(EdgeItem *edge)
	{
		// 2E-05 is 1/50000, the inverse of the setter's scale, so 25000 reads back as 0.5. The
		// largest readable value is 65535 * 2E-05 = 1.3107.
		return (float)(*(ushort*)((byte*)edge + 16) * 2E-05);
	}

	internal unsafe static void SetEdgeOffset(EdgeItem *edge, uint ff)
	{
		*(int*)((byte*)edge + 20) = (int)ff;
	}

	internal unsafe static uint GetEdgeOffset(EdgeItem *edge)
	{
		return (uint)(*(int*)((byte*)edge + 20));
	}

	internal unsafe static void SetEdgeFlagA(EdgeItem *edge, byte ff)
	{
		*((byte*)edge + 25) = ff;
	}

	internal unsafe static byte GetEdgeFlagA(EdgeItem *edge)
	{
		return *((byte*)edge + 25);
	}

	internal unsafe static void SetEdgeFlagB(EdgeItem *edge, byte ff)
	{
		*((byte*)edge + 24) = ff;
	}

	internal unsafe static byte GetEdgeFlagB(EdgeItem *edge)
	{
		return *((byte*)edge + 24);
	}

	/// <summary>
	/// The record id at 0 and the score at 56 are copied as plain values, while the primary list at
	/// +8 and the secondary list at +32 are assigned through the vector assignment.
	/// </summary>
	internal unsafe static ResItem64 *CopyResItem64(ResItem64 *This, ResItem64 *other)
	{
		*(long*)This = *(long*)other;
		*(ushort*)((byte*)This + 56) = *(ushort*)((byte*)other + 56);
		Module1.AssignEdgeItemVector((EdgeItemVector*)((byte*)This + 8), Module1.GetResPrimaryListRef(other));
		Module1.AssignEdgeItemVector((EdgeItemVector*)((byte*)This + 32), Module1.GetResSecondaryListRef(other));
		return This;
	}

	internal unsafe static void SetResItem64(ResItem64 *This, ushort score, ulong recID)
	{
		*(ushort*)((byte*)This + 56) = score;
		*(long*)This = (long)recID;
	}

	/// <summary>
	/// Copies only the score and record id from ri; This keeps its own edge lists.
	/// </summary>
	internal unsafe static void CopyResItem64From(ResItem64 *This, ResItem64 *ri)
	{
		Module1.SetResItem64(This, *(ushort*)((byte*)ri + 56), (ulong)(*(long*)ri));
	}

	/// <summary>
	/// Despite the name, writes This's score and record id into ri. This is left unchanged, and
	/// neither record's lists are touched.
	/// </summary>
	internal unsafe static void SwapResItems64(ResItem64 *This, ResItem64 *ri)
	{
		Module1.SetResItem64(ri, *(ushort*)((byte*)This + 56), (ulong)(*(long*)This));
	}

	internal unsafe static ulong GetResRecId(ResItem64 *This)
	{
		return (ulong)(*(long*)This);
	}

	internal unsafe static float GetResScore(ResItem64 *This)
	{
		// Uses the same 1/50000 fixed-point scale as the edge scaled weight.
		return (float)(*(ushort*)((byte*)This + 56) * 2E-05);
	}

	internal unsafe static EdgeItemVector *GetResPrimaryList(ResItem64 *This)
	{
		return (EdgeItemVector*)((byte*)This + 8);
	}

	internal unsafe static EdgeItemVector *GetResPrimaryListRef(ResItem64 *This)
	{
		return (EdgeItemVector*)((byte*)This + 8);
	}

	internal unsafe static EdgeItemVector *GetResSecondaryList(ResItem64 *This)
	{
		return (EdgeItemVector*)((byte*)This + 32);
	}

	internal unsafe static EdgeItemVector *GetResSecondaryListRef(ResItem64 *This)
	{
		return (EdgeItemVector*)((byte*)This + 32);
	}

	/// <summary>
	/// The search result's storage starts with its FullResItemVector base, so the base pointer is
	/// the object pointer itself.
	/// </summary>
	internal unsafe static MaestroSearchResult *ConstructSearchResult(MaestroSearchResult *This)
	{
		Module1.ConstructFullResItemVector((FullResItemVector*)This);
		return This;
	}

	internal unsafe static FullResItemVector *GetSearchResultBase(MaestroSearchResult *This)
	{
		return (FullResItemVector*)This;
	}

	internal unsafe static void DestroySearchResult(MaestroSearchResult *This)
	{
		Module1.DestroyFullResItemVector((FullResItemVector*)This);
	}

	/// <summary>
	/// Goes through the constructing call on the base vector, unlike CopySearchResult, which uses
	/// the assigning one.
	/// </summary>
	internal unsafe static MaestroSearchResult *AssignSearchResult(MaestroSearchResult *This, MaestroSearchResult *rs)
	{
		Module1.ConstructFullResItemVector((FullResItemVector*)This, (FullResItemVector*)rs);
		return This;
	}

	internal unsafe static MaestroSearchResult *CopySearchResult(MaestroSearchResult *This, MaestroSearchResult *rs)
	{
		Module1.AssignFullResultItemVector((FullResItemVector*)This, (FullResItemVector*)rs);
		return This;
	}

	/// <summary>
	/// The vector at +4 is cleared before assignment, and the two flag bytes at 88 and 89 are
	/// copied as they are.
	/// </summary>
	internal unsafe static void AssignResultsStore(ResultsStore *This, ResultsStore *rs)
	{
		Module1.ClearResItem64Vector((ResItem64Vector*)((byte*)This + 4));
		Module1.AssignResultItem64Vector((ResItem64Vector*)((byte*)This + 4), (ResItem64Vector*)((byte*)rs + 4));
		*((byte*)This + 88) = *((byte*)rs + 88);
		*((byte*)This + 89) = *((byte*)rs + 89);
	}

	internal unsafe static ResultsStore *CopyResultsStore(ResultsStore *This, ResultsStore *rs)
	{
		Module1.AssignResultsStore(This, rs);
		return This;
	}

	/// <summary>
	/// Clears the results and zeroes both flag bytes. AddResult and SetResultsList also zero these
	/// bytes whenever the list changes.
	/// </summary>
	internal unsafe static void ClearResultsStore(ResultsStore *This)
	{
		Module1.ClearResItem64Vector((ResItem64Vector*)((byte*)This + 4));
		*(sbyte*)((byte*)This + 88) = 0;
		*(sbyte*)((byte*)This + 89) = 0;
	}

	internal unsafe static uint GetResultsCount(ResultsStore *This)
	{
		return Module1.GetResultItem64VectorSize((ResItem64Vector*)((byte*)This + 4));
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool HasResults(ResultsStore *This)
	{
		return !Module1.IsResultItem64VectorEmpty((ResItem64Vector*)((byte*)This + 4));
	}

	/// <summary>
	/// Appends a copy of ri through the vector's push and returns the new count, so the first
	/// result added returns 1.
	/// </summary>
	internal unsafe static uint AddResult(ResultsStore *This, ResItem64 *ri)
	{
		Module1.PushBackResItem64((ResItem64Vector*)((byte*)This + 4), ri);
		*(sbyte*)((byte*)This + 88) = 0;
		*(sbyte*)((byte*)This + 89) = 0;
		return Module1.GetResultItem64VectorSize((ResItem64Vector*)((byte*)This + 4));
	}

	internal unsafe static void ResetResultsCursor(ResultsStore *This)
	{
		// Only evaluates IsResultsEmpty and discards its return value.
		Module1.IsResultsEmpty(This);
	}

	internal unsafe static ResItem64Vector *GetResultsList(ResultsStore *This)
	{
		return (ResItem64Vector*)((byte*)This + 4);
	}

	internal unsafe static void SetResultsList(ResultsStore *This, ResItem64Vector *vResults)
	{
		Module1.ClearResItem64Vector((ResItem64Vector*)((byte*)This + 4));
		Module1.AssignResultItem64Vector((ResItem64Vector*)((byte*)This + 4), vResults);
		*(sbyte*)((byte*)This + 88) = 0;
		*(sbyte*)((byte*)This + 89) = 0;
	}

	/// <summary>
	/// Combines rs's result list with this store's through MergeResultsFrom, rather than replacing
	/// it as AssignResultsStore does.
	/// </summary>
	internal unsafe static void AssignResultsStoreFrom(ResultsStore *This, ResultsStore *rs)
	{
		Module1.MergeResultsFrom(This, (ResItem64Vector*)((byte*)rs + 4));
	}

	internal unsafe static ulong GetNextRecId(ResultsStore *This)
	{
		ulong result;
		// An empty store returns 0 without calling ResetResultsCursor. Otherwise the record id of
		// element 0 is returned.
		if (Module1.IsResultItem64VectorEmpty((ResItem64Vector*)((byte*)This + 4)))
		{
			result = 0UL;
		}
		else
		{
			Module1.ResetResultsCursor(This);
			result = Module1.GetResRecId((ResItem64*)Module1.GetResultItem64At((ResItem64Vector*)((byte*)This + 4), 0U));
		}
		return result;
	}

	internal unsafe static float GetNextScore(ResultsStore *This)
	{
		float result;
		// Same rule as GetNextRecId: 0 for an empty store, otherwise the scaled score of element
		// 0.
		if (Module1.IsResultItem64VectorEmpty((ResItem64Vector*)((byte*)This + 4)))
		{
			result = 0f;
		}
		else
		{
			Module1.ResetResultsCursor(This);
			result = Module1.GetResScore((ResItem64*)Module1.GetResultItem64At((ResItem64Vector*)((byte*)This + 4), 0U));
		}
		return result;
	}

	/// <summary>
	/// Returns the address of the member at +60, which lies between the result vector at +4 and the
	/// flag bytes at 88.
	/// </summary>
	internal unsafe static PointerTripleVector *GetResultsFlags(ResultsStore *This)
	{
		return (PointerTripleVector*)((byte*)This + 60);
	}

	/// <summary>
	/// The aux handle shares its layout with a tree header, so release and assignment go straight
	/// to the tree routines.
	/// </summary>
	internal unsafe static void ReleaseAuxHandle(AuxHandle *_This)
	{
		Module1.DestroyTreeHeader((TreeHeader*)_This);
	}

	internal unsafe static AuxHandle *AssignAuxHandle(AuxHandle *_This, AuxHandle *_Right)
	{
		Module1.CopyTreeHeader((TreeHeader*)_This, (TreeHeader*)_Right);
		return _This;
	}

	/// <summary>
	/// ResItem layout: a 32-bit record offset at 0 and a one-byte score at 4.
	/// </summary>
	internal unsafe static ResItem *ConstructResultItem(ResItem *This)
	{
		*(int*)This = 0;
		*(sbyte*)((byte*)This + 4) = 0;
		return This;
	}

	internal unsafe static ResItem *ConstructResultItemWith(ResItem *This, uint recoffs, byte score)
	{
		*(int*)This = (int)recoffs;
		*((byte*)This + 4) = score;
		return This;
	}

	internal unsafe static ResItem *AssignResultItem(ResItem *This, ResItem *old)
	{
		*(int*)This = *(int*)old;
		*((byte*)This + 4) = *((byte*)old + 4);
		return This;
	}

	internal unsafe static ResItem *CopyResultItem(ResItem *This, ResItem *old)
	{
		*(int*)This = *(int*)old;
		*((byte*)This + 4) = *((byte*)old + 4);
		return This;
	}

	internal unsafe static void DestroyResultItem(ResItem *This)
	{
	}

	internal unsafe static uint GetResultItemOffset(ResItem *This)
	{
		return (uint)(*(int*)This);
	}

	/// <summary>
	/// Unlike ResItem64, the score is returned unscaled: the raw byte 0 to 255 converted to float.
	/// </summary>
	internal unsafe static float GetResultItemScore(ResItem *This)
	{
		return *((byte*)This + 4);
	}

	internal unsafe static void SetResultItem(ResItem *This, uint recoffs, byte score)
	{
		*(int*)This = (int)recoffs;
		*((byte*)This + 4) = score;
	}

	internal unsafe static void SetResultItemOffset(ResItem *This, uint recoffs)
	{
		*(int*)This = (int)recoffs;
	}

	internal unsafe static void SetResultItemScore(ResItem *This, byte score)
	{
		*((byte*)This + 4) = score;
	}

	/// <summary>
	/// Zeroes the packed RWIndex word at 0 through SetRwIndex, then the int at 4 and the shorts at
	/// 8 and 10.
	/// </summary>
	internal unsafe static FullResItem *ConstructFullResultItem(FullResItem *This)
	{
		Module1.SetRwIndex((RWIndex_t*)This, 0U, 0U);
		*(short*)((byte*)This + 8) = 0;
		*(short*)((byte*)This + 10) = 0;
		*(int*)((byte*)This + 4) = 0;
		return This;
	}

	internal unsafe static void DestroyFullResultItem(FullResItem *This)
	{
	}

	/// <summary>
	/// The ushort at 8 uses the same 1/50000 scale, so a stored value of 50000 reads as 1.0.
	/// </summary>
	internal unsafe static float GetFullResultScore(FullResItem *This)
	{
		return (float)(*(ushort*)((byte*)This + 8) * 2E-05);
	}
}
