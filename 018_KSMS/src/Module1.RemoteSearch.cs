/*
 * Lets native code drive a managed remote record search, holds managed exceptions for native code,
 * and provides element-level helpers for native buffers that behave like vectors. Each
 * RemoteSearch wrapper reads a GCHandle from the first pointer-sized slot of the native object,
 * casts its target to mRemoteRecordSearch, and forwards the call, copying native strings into
 * managed strings on the way. Exception and EndpointNotFoundException blocks follow an alloc,
 * copy, get and free cycle on their own GCHandles. The container helpers use a layout with an
 * allocator at offset 8 and 32-bit begin, end and capacity-end pointers at offsets 12, 16 and 20.
 * They derive counts from byte distances divided by a fixed element stride, check iterators
 * against container bounds through _invalid_parameter_noinfo, and copy, fill or destroy element
 * ranges one stride at a time.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.ServiceModel;

internal partial class Module1
{
    /// <summary>
    /// Writes the int at _Val into _Count consecutive ints starting at _First; for example _Count 3
    /// and *_Val 7 leave three 7s in a row, and _Count 0 returns before writing anything.
    /// </summary>
    internal unsafe static void FillIntCount(int* _First, uint _Count, int* _Val, std._Range_checked_iterator_tag _Range_checked_iterator_tag)
    {
        while (true)
        {
            // Because _Count is unsigned, this test is true only when _Count is 0, so the loop
            // ends after exactly the requested number of writes.
            if (0u >= _Count)
            {
                return;
            }
            *_First = *_Val;
            _Count = _Count - 1u;
            // Advances by 4 bytes, one int, so successive writes never overlap.
            _First = (int*)((nint)_First + 4);
        }
    }

    /// <summary>
    /// Builds a default unchanged-iterator tag and delegates to the two-argument overload, which
    /// returns the pointer stored at _It without changing it.
    /// </summary>
    internal unsafe static FoX.Care2.ResItem* UnwrapResultItemPointer(FoX.Care2.ResItem** _It)
    {
        std._Unchanged_checked_iterator_base_type_tag unchanged_checked_iterator_base_type_tag = default(std._Unchanged_checked_iterator_base_type_tag);

        return Module1.UnwrapResultItemPointer(_It, unchanged_checked_iterator_base_type_tag);
    }

    /// <summary>
    /// Returns the caller's result pointer untouched; neither range pointer is read and nothing is
    /// written through result.
    /// </summary>
    internal unsafe static std.random_access_iterator_tag* GetResultItemRandomAccessTag(std.random_access_iterator_tag* result, FoX.Care2.ResItem** _First, FoX.Care2.ResItem** _Last)
    {
        return result;
    }

    /// <summary>
    /// Returns a default-valued tag; the two range pointers are not read.
    /// </summary>
    internal unsafe static std._Nonscalar_ptr_iterator_tag GetResultItemNonscalarTag(FoX.Care2.ResItem** _First, FoX.Care2.ResItem** _Last)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Visits every ResItem in [_First, _Last) in 8-byte steps and hands each to
    /// DestroyResultItemAt, which destroys the contents without freeing the block itself.
    /// </summary>
    internal unsafe static void DestroyResultItemRange(FoX.Care2.ResItem* _First, FoX.Care2.ResItem* _Last, std.NativeCopyBlockH* _Al, std._Nonscalar_ptr_iterator_tag _Nonscalar_ptr_iterator_tag)
    {
        // The loop stops only on exact equality, so _Last must be _First plus a whole multiple of
        // 8 bytes or the walk will run past it.
        while (_First != _Last)
        {
            Module1.DestroyResultItemAt(_Al, _First);
            _First = (FoX.Care2.ResItem*)((nint)_First + 8);
        }
    }

    /// <summary>
    /// Passes the allocator embedded at offset 8 of the container to
    /// CopyResultItemRangeUninitialized and returns whatever that call returns as the end of the
    /// copied range.
    /// </summary>
    internal unsafe static FoX.Care2.ResItem* UninitializedCopyResultItem(std.KeyEntry* pThis, std.hv _First, std.hv _Last, FoX.Care2.ResItem* _Ptr)
    {
        return Module1.CopyResultItemRangeUninitialized(_First, _Last, _Ptr, (std.NativeCopyBlockH*)((nint)pThis + 8));
    }

    /// <summary>
    /// Returns result unchanged; source is not read.
    /// </summary>
    internal unsafe static std.ev* box(std.ev* result, std.NativeCopyBlockH* source)
    {
        return result;
    }

    /// <summary>
    /// The allocator argument is not read; destruction goes through DestroyResultItemElement, which
    /// calls DeleteResultItem with flags 0, so the storage stays allocated.
    /// </summary>
    internal unsafe static void DestroyResultItemAt(std.NativeCopyBlockH* allocator, FoX.Care2.ResItem* _Ptr)
    {
        Module1.DestroyResultItemElement(_Ptr);
    }

    /// <summary>
    /// The tag argument only selects this overload; the element pointer comes from
    /// GetResItem64IteratorPointer, a 32-bit read at offset 4 of the iterator.
    /// </summary>
    internal unsafe static FoX.Care2.ResItem64* UnwrapResItem64IteratorChecked(std.ResItem64Iterator* _It, std._Different_checked_iterator_base_type_tag _Different_checked_iterator_base_type_tag)
    {
        return Module1.GetResItem64IteratorPointer(_It);
    }

    internal unsafe static FoX.Care2.ResItem* UnwrapResultItemPointer(FoX.Care2.ResItem** _It, std._Unchanged_checked_iterator_base_type_tag _Unchanged_checked_iterator_base_type_tag)
    {
        // Dereferences the pointer-to-pointer and returns the stored ResItem pointer as is.
        return *_It;
    }

    /// <summary>
    /// Copies ResItems one 8-byte slot at a time through CopyResultItem and returns the destination
    /// just past the last one written; two elements copied to D return D+16, and an empty range
    /// returns _Dest unchanged.
    /// </summary>
    internal unsafe static FoX.Care2.ResItem* CopyResultItemRange(FoX.Care2.ResItem* _First, FoX.Care2.ResItem* _Last, FoX.Care2.ResItem* _Dest, std.forward_iterator_tag forward_iterator_tag, std._Nonscalar_ptr_iterator_tag _Nonscalar_ptr_iterator_tag, std._Range_checked_iterator_tag _Range_checked_iterator_tag)
    {
        while (_First != _Last)
        {
            // Each element is copied before both pointers advance, so source and destination stay
            // in step.
            Module1.CopyResultItem(_Dest, _First);
            _First = (FoX.Care2.ResItem*)((nint)_First + 8);
            _Dest = (FoX.Care2.ResItem*)((nint)_Dest + 8);
        }
        return _Dest;
    }

    internal unsafe static void DestroyResultItemElement(FoX.Care2.ResItem* _Ptr)
    {
        // Flags 0 means DeleteResultItem runs DestroyResultItem but skips delete, which is why
        // range destruction leaves the buffer for the caller to free.
        Module1.DeleteResultItem(_Ptr, 0u);
    }

    internal unsafe static void* DeleteResultItem(FoX.Care2.ResItem* item, uint flags)
    {
        // The item's own cleanup runs first, so its contents are released before its memory can be
        // returned below.
        Module1.DestroyResultItem(item);
        // Only bit 0 of flags triggers freeing; for example flags 1 or 3 free the item, flags 0 or
        // 2 do not.
        if ((flags & 1u) != 0u)
        {
            Module1.delete((void*)item);
        }
        // The pointer is returned even when it has just been freed, so callers that pass bit 0
        // must not dereference the result.
        return (void*)item;
    }

    internal unsafe static FoX.Care2.ResItem64* GetResItem64IteratorPointer(std.ResItem64Iterator* _It)
    {
        // Reads a 32-bit value at offset 4 of the iterator and treats it as the element address,
        // so the layout assumes 4-byte pointers.
        return (FoX.Care2.ResItem64*)*(int*)((nint)_It + 4);
    }

    /// <summary>
    /// The allocator is not read; construction is delegated to ConstructResultItemValue, which
    /// builds the value at _Ptr from _Val.
    /// </summary>
    internal unsafe static void ConstructResultItemAt(std.NativeCopyBlockH* allocator, FoX.Care2.ResItem* _Ptr, FoX.Care2.ResItem* _Val)
    {
        Module1.ConstructResultItemValue(_Ptr, _Val);
    }

    /// <summary>
    /// Supplies a default different-base-type tag and delegates to UnwrapResultItemIteratorChecked,
    /// which ends at GetResultItemIteratorPointer.
    /// </summary>
    internal unsafe static FoX.Care2.ResItem* UnwrapResultItemIterator(std.hv* _It)
    {
        std._Different_checked_iterator_base_type_tag _Different_checked_iterator_base_type_tag = default(std._Different_checked_iterator_base_type_tag);

        return Module1.UnwrapResultItemIteratorChecked(_It, _Different_checked_iterator_base_type_tag);
    }

    /// <summary>
    /// Returns a default-valued tag; neither argument is read.
    /// </summary>
    internal unsafe static std._Nonscalar_ptr_iterator_tag GetResultItemIteratorNonscalarTag(std.hv* _It, FoX.Care2.ResItem** _Ptr)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal unsafe static FoX.Care2.ResItem* UnwrapResultItemIteratorChecked(std.hv* _It, std._Different_checked_iterator_base_type_tag _Different_checked_iterator_base_type_tag)
    {
        // The tag only selects this overload; the pointer comes from the 32-bit read in
        // GetResultItemIteratorPointer.
        return Module1.GetResultItemIteratorPointer(_It);
    }

    /// <summary>
    /// As in GetResItem64IteratorPointer, the element pointer is read from offset 4.
    /// </summary>
    internal unsafe static FoX.Care2.ResItem* GetResultItemIteratorPointer(std.hv* _It)
    {
        return (FoX.Care2.ResItem*)*(int*)((nint)_It + 4);
    }

    /// <summary>
    /// bpu runs with the database name before the count is read, so the count reflects whatever
    /// state that call leaves. The same order applies in RemoteSearchGetSubstitutionPairCount and RemoteSearchGetIgnoreCase.
    /// </summary>
    internal unsafe static uint RemoteSearchGetFieldCount(FoX.KSMS.mxRemoteRecordSearch* pThis, std.QueryEntry* sDatabaseName)
    {
        Module1.bpu(pThis, sDatabaseName);
        // The native pointer is cast to RecordSearchBase so GetRecordSearchTarget can read the
        // GCHandle in its first slot; the managed count is returned unchanged.
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).GetFieldCount();
    }

    internal unsafe static uint RemoteSearchGetSubstitutionPairCount(FoX.KSMS.mxRemoteRecordSearch* pThis, std.QueryEntry* sDatabaseName)
    {
        Module1.bpu(pThis, sDatabaseName);
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).GetSubstitutionPairCount();
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal unsafe static bool RemoteSearchGetIgnoreCase(FoX.KSMS.mxRemoteRecordSearch* pThis, std.QueryEntry* sDatabaseName)
    {
        Module1.bpu(pThis, sDatabaseName);
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).GetIgnoreCase();
    }

    /// <summary>
    /// This and the host wrappers below do not take a database name and so do not call bpu before
    /// forwarding.
    /// </summary>
    internal unsafe static int RemoteSearchGetHostCount(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).GetHostCount();
    }

    internal unsafe static void RemoteSearchRemoveHost(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex)
    {
        // nIndex is forwarded unchecked; any range check is left to the managed RemoveHost.
        Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).RemoveHost(nIndex);
    }

    internal unsafe static void RemoteSearchMoveHost(FoX.KSMS.mxRemoteRecordSearch* pThis, int nHostIndex, int nNewIndex)
    {
        // Both indices are forwarded as given, so their meaning and validation belong to the
        // managed MoveHost.
        Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).MoveHost(nHostIndex, nNewIndex);
    }

    internal unsafe static void RemoteSearchSetHostname(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex, std.QueryEntry* sHostname)
    {
        // The native host name buffer is copied into a new managed string before the call, so
        // later changes to the native buffer do not reach the stored host name.
        Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).SetHostname(nIndex, new string(Module1.GetStreamBuffer(sHostname)));
    }

    internal unsafe static int RemoteSearchGetDBPort(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex)
    {
        // Returns the port the managed object holds for the host at nIndex.
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).GetDBPort(nIndex);
    }

    internal unsafe static void RemoteSearchSetDBPort(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex, int nPort)
    {
        // Sets the port for the host at nIndex; no range or value check is made here.
        Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).SetDBPort(nIndex, nPort);
    }

    internal unsafe static void RemoteSearchResetHosts(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        // Forwards directly to ResetHosts with no arguments; brb below makes the same call.
        Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).ResetHosts();
    }

    /// <summary>
    /// The managed bool crosses to native code as a single byte because of the U1 marshalling on
    /// the return value.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal unsafe static bool RemoteSearchUpdateFallBackCache(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).UpdateFallBackCache();
    }

    internal unsafe static FoX.KSMS.eProbeResult RemoteSearchProbeForServer(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        // This overload takes no host index and lets the managed ProbeForServer decide which
        // server to probe.
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).ProbeForServer();
    }

    internal unsafe static FoX.KSMS.eProbeResult RemoteSearchProbeForServer(FoX.KSMS.mxRemoteRecordSearch* pThis, int nHostIndex)
    {
        // Same as the overload above but targets the host at nHostIndex.
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).ProbeForServer(nHostIndex);
    }

    internal unsafe static FoX.KSMS.eProbeResult RemoteSearchProbeForDatabase(FoX.KSMS.mxRemoteRecordSearch* pThis, std.QueryEntry* sDBName)
    {
        // The database name is copied into a managed string before ProbeForDatabase runs, and the
        // probe result enum is returned as is.
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).ProbeForDatabase(new string(Module1.GetStreamBuffer(sDBName)));
    }

    internal unsafe static void RemoteSearchSetScriptExecutionMode(FoX.KSMS.mxRemoteRecordSearch* pThis, FoX.eScriptExecutionMode eMode)
    {
        // Stores the mode on the managed object; RemoteSearchGetScriptExecutionMode reads it back.
        Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).SetScriptExecutionMode(eMode);
    }

    internal unsafe static FoX.eScriptExecutionMode RemoteSearchGetScriptExecutionMode(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).GetScriptExecutionMode();
    }

    internal unsafe static FoX.KSMS.eDBExecutionMode RemoteSearchGetDBMode(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex)
    {
        // Reads the per-host database mode; RemoteSearchSetDBMode writes the same setting for an
        // index.
        return Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).GetDBMode(nIndex);
    }

    internal unsafe static void RemoteSearchSetDBMode(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex, FoX.KSMS.eDBExecutionMode eMode)
    {
        Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).SetDBMode(nIndex, eMode);
    }

    internal unsafe static void RemoteSearchSetInstanceName(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex, std.QueryEntry* sInstanceName)
    {
        // The instance name is copied into a managed string and stored for the host at nIndex.
        Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).SetInstanceName(nIndex, new string(Module1.GetStreamBuffer(sInstanceName)));
    }

    /// <summary>
    /// Does the same as RemoteSearchResetHosts.
    /// </summary>
    internal unsafe static void brb(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        Module1.GetRecordSearchTarget((RecordSearchBase*)pThis).ResetHosts();
    }

    [DebuggerStepThrough]
    internal unsafe static RecordSearchBase* AllocRecordSearchHandle(RecordSearchBase* pThis)
    {
        *(IntPtr*)pThis = (IntPtr)GCHandle.Alloc(null);
        // Returns the same pointer so construction calls can be chained.
        return pThis;
    }

    [DebuggerStepThrough]
    internal unsafe static RecordSearchBase* SetGCHandleTarget(RecordSearchBase* pThis, FoX.KSMS.mRemoteRecordSearch t)
    {
        // The stored IntPtr is converted back to a GCHandle so its target can be replaced in
        // place.
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        // Setting Target on this copy changes the shared handle-table entry, so later reads
        // through the same stored IntPtr see the new object.
        gCHandle.Target = t;
        return pThis;
    }

    /// <summary>
    /// Native objects of this kind keep a GCHandle in their first pointer-sized slot, and every
    /// bridge call reaches the managed search object through it. If that slot was never filled by
    /// AllocRecordSearchHandle or was already freed, the cast here fails or returns null.
    /// </summary>
    internal unsafe static FoX.KSMS.mRemoteRecordSearch GetRecordSearchTarget(RecordSearchBase* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        return (FoX.KSMS.mRemoteRecordSearch)gCHandle.Target;
    }

    /// <summary>
    /// Allocates a handle to the exception and stores it in the block's first slot; the exception
    /// stays reachable until FreeExceptionHandle frees that handle.
    /// </summary>
    internal unsafe static NativeSizedBlockA* AllocExceptionHandle(NativeSizedBlockA* pThis, Exception t)
    {
        *(IntPtr*)pThis = (IntPtr)GCHandle.Alloc(t);
        return pThis;
    }

    [SpecialName]
    internal unsafe static NativeSizedBlockA* AllocExceptionHandle(NativeSizedBlockA* destination, NativeSizedBlockA* source)
    {
        IntPtr ptrPtr = *(IntPtr*)source;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        *(IntPtr*)destination = (IntPtr)GCHandle.Alloc(gCHandle.Target);
        return destination;
    }

    [DebuggerStepThrough]
    internal unsafe static void FreeExceptionHandle(NativeSizedBlockA* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        // After Free the handle value is no longer valid, so GetExceptionHandleTarget must not be
        // called on this block again.
        gCHandle.Free();
        *(int*)pThis = 0;
    }

    /// <summary>
    /// Reads the exception held by the block's handle and casts it back to Exception.
    /// </summary>
    internal unsafe static Exception GetExceptionHandleTarget(NativeSizedBlockA* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        return (Exception)gCHandle.Target;
    }

    /// <summary>
    /// Allocates a handle for the EndpointNotFoundException and stores it in the block's first
    /// slot, as AllocExceptionHandle does for general exceptions.
    /// </summary>
    internal unsafe static NativeSizedBlockB* AllocEndpointNotFoundHandle(NativeSizedBlockB* pThis, EndpointNotFoundException t)
    {
        *(IntPtr*)pThis = (IntPtr)GCHandle.Alloc(t);
        return pThis;
    }

    [SpecialName]
    internal unsafe static NativeSizedBlockB* AllocEndpointNotFoundHandle(NativeSizedBlockB* destination, NativeSizedBlockB* source)
    {
        IntPtr ptrPtr = *(IntPtr*)source;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        *(IntPtr*)destination = (IntPtr)GCHandle.Alloc(gCHandle.Target);
        return destination;
    }

    [DebuggerStepThrough]
    internal unsafe static void FreeEndpointNotFoundHandle(NativeSizedBlockB* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        // Releases the handle; the block must not be read through GetEndpointNotFoundHandleTarget
        // or brm afterwards.
        gCHandle.Free();
        *(int*)pThis = 0;
    }

    /// <summary>
    /// Returns the handle's target cast to EndpointNotFoundException without changing the handle.
    /// </summary>
    internal unsafe static EndpointNotFoundException GetEndpointNotFoundHandleTarget(NativeSizedBlockB* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        return (EndpointNotFoundException)gCHandle.Target;
    }

    /// <summary>
    /// Behaves exactly like GetEndpointNotFoundHandleTarget and returns the same target without freeing or changing the handle.
    /// </summary>
    internal unsafe static EndpointNotFoundException brm(NativeSizedBlockB* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        return (EndpointNotFoundException)gCHandle.Target;
    }

    internal unsafe static uint GetULongVectorSize(std.ULongVector* pThis)
    {
        // Element count is (end - begin) >> 3 over the 32-bit pointers at offsets 16 and 12; for
        // example begin 0x1000 and end 0x1018 give 24 bytes, or 3 ulongs.
        return (uint)(*(int*)((nint)pThis + 16) - *(int*)((nint)pThis + 12) >> 3);
    }

    internal unsafe static ulong* GetULongElementAt(std.ULongVector* pThis, uint _Pos)
    {
        // Valid positions run from 0 to size minus 1, so a position equal to the size is routed to
        // _invalid_parameter_noinfo.
        if (_Pos >= Module1.GetULongVectorSize(pThis))
        {
            Module1._invalid_parameter_noinfo();
        }
        // The element address is begin plus _Pos * 8; with begin 0x1000 and _Pos 2 it is 0x1010.
        return (ulong*)(*(int*)((nint)pThis + 12) + (int)(_Pos * 8u));
    }

    internal unsafe static void brt(std.no* p0)
    {
        Module1.brz((std.nq*)p0);
    }

    internal unsafe static void bru(std.np* p0)
    {
        Module1.bsc((std.nr*)p0);
    }

    internal unsafe static FoX.Care2.EdgeItem* FillEdgeRange(std.EdgeItemVector* pThis, FoX.Care2.EdgeItem* _Ptr, uint _Count, FoX.Care2.EdgeItem* _Val)
    {
        Module1.UninitializedFillEdge(_Ptr, _Count, _Val, (std.NativeCopyBlockC*)((nint)pThis + 8));
        // Returns the slot after the filled range, at 28 bytes per EdgeItem; filling 3 items from
        // _Ptr returns _Ptr + 84.
        return (FoX.Care2.EdgeItem*)((nint)_Ptr + (int)(_Count * 28u));
    }

    internal unsafe static void ClearQueryVector(std.QueryVector* pThis)
    {
        // A null begin pointer means nothing was ever allocated, so destruction and deallocation
        // are skipped.
        if (*(int*)((nint)pThis + 12) != 0)
        {
            // Elements in [begin, end) are destroyed before the block is released, since
            // destruction reads memory inside that block.
            Module1.DestroyRange(pThis, (std.QueryEntry*)*(int*)((nint)pThis + 12), (std.QueryEntry*)*(int*)((nint)pThis + 16));
            // The block is released with its capacity in elements, (capacity end - begin) / 28;
            // for example 84 bytes of capacity give 3 entries.
            Module1.DeallocateBlock((std.QueryVectorBase*)((nint)pThis + 8), (std.QueryEntry*)*(int*)((nint)pThis + 12), (uint)((*(int*)((nint)pThis + 20) - *(int*)((nint)pThis + 12)) / 28));
        }
        *(int*)((nint)pThis + 12) = 0;
        *(int*)((nint)pThis + 16) = 0;
        *(int*)((nint)pThis + 20) = 0;
    }

    /// <summary>
    /// The allocator holds no state, so construction only returns the pointer it was given.
    /// </summary>
    internal unsafe static std.QueryVectorBase* ConstructQueryEntryAllocator(std.QueryVectorBase* pThis)
    {
        return pThis;
    }

    [SpecialName]
    internal unsafe static std.QueryVectorBase* ConstructQueryEntryAllocator(std.QueryVectorBase* pThis, std.QueryVectorBase* source)
    {
        // Copying the allocator likewise does nothing and returns the destination; source is not
        // read.
        return pThis;
    }

    internal unsafe static void ClearULongVector(std.ULongVector* pThis)
    {
        // Same pattern as ClearQueryVector with 8-byte elements; a null begin skips all freeing.
        if (*(int*)((nint)pThis + 12) != 0)
        {
            // Reaches DestroyULongRange, whose body is empty, so this step does no work for plain
            // ulongs.
            Module1.DeallocateULongRange(pThis, (ulong*)*(int*)((nint)pThis + 12), (ulong*)*(int*)((nint)pThis + 16));
            // The block itself is released here by delete; the computed count, (capacity end -
            // begin) >> 3, is not read by DeallocateULongBuffer.
            Module1.DeallocateULongBuffer((std.ULongBufferAllocator*)((nint)pThis + 8), (ulong*)*(int*)((nint)pThis + 12), (uint)(*(int*)((nint)pThis + 20) - *(int*)((nint)pThis + 12) >> 3));
        }
        *(int*)((nint)pThis + 12) = 0;
        *(int*)((nint)pThis + 16) = 0;
        *(int*)((nint)pThis + 20) = 0;
    }

    internal unsafe static uint GetFieldTypeVectorCapacity(std.FieldTypeVector* pThis)
    {
        int capacity;

        // An unallocated vector reports capacity 0 without reading the capacity-end pointer.
        if (*(int*)((nint)pThis + 12) == 0)
        {
            capacity = 0;
        }
        else
        {
            // Capacity is the byte distance from begin to capacity end divided by 4; for example
            // 0x2000 to 0x2010 gives 4 field types.
            capacity = *(int*)((nint)pThis + 20) - *(int*)((nint)pThis + 12) >> 2;
        }
        return (uint)capacity;
    }

    internal unsafe static std.FieldTypeIterator* GetFieldTypeVectorBegin(std.FieldTypeVector* pThis, std.FieldTypeIterator* result)
    {
        // Builds a checked iterator at the begin pointer tied to this vector;
        // InitializeFieldTypeBounds rejects a null container or an out-of-range pointer.
        Module1.InitializeFieldTypeIterator(result, (FoX.eDatabaseFieldType*)*(int*)((nint)pThis + 12), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static std.FieldTypeIterator* GetFieldTypeVectorEnd(std.FieldTypeVector* pThis, std.FieldTypeIterator* result)
    {
        // The end pointer passes the range check because the check accepts addresses equal to the
        // container end.
        Module1.InitializeFieldTypeIterator(result, (FoX.eDatabaseFieldType*)*(int*)((nint)pThis + 16), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static uint GetFieldTypeVectorSize(std.FieldTypeVector* pThis)
    {
        // Size is (end - begin) >> 2, one count per 4-byte field type.
        return (uint)(*(int*)((nint)pThis + 16) - *(int*)((nint)pThis + 12) >> 2);
    }

    internal unsafe static FoX.eDatabaseFieldType* FillFieldTypeRange(std.FieldTypeVector* pThis, FoX.eDatabaseFieldType* _Ptr, uint _Count, FoX.eDatabaseFieldType* _Val)
    {
        Module1.UninitializedFillFieldType(_Ptr, _Count, _Val, (std.FieldTypeBufferAllocator*)((nint)pThis + 8));
        // Returns the slot after the filled range, _Ptr + _Count * 4; filling 5 field types
        // returns _Ptr + 20.
        return (FoX.eDatabaseFieldType*)((nint)_Ptr + (int)(_Count * 4u));
    }

    internal unsafe static uint GetQueryVectorVectorCapacity(std.QueryVectorVector* pThis)
    {
        int capacity;

        if (*(int*)((nint)pThis + 12) == 0)
        {
            capacity = 0;
        }
        else
        {
            // Capacity is the byte distance divided by 24, the size of one QueryVector; 0x48 bytes
            // give 3.
            capacity = (*(int*)((nint)pThis + 20) - *(int*)((nint)pThis + 12)) / 24;
        }
        return (uint)capacity;
    }

    internal unsafe static std.QueryVectorIterator* GetQueryVectorVectorEnd(std.QueryVectorVector* pThis, std.QueryVectorIterator* result)
    {
        // Builds a checked iterator at the end pointer (offset 16) of this vector of vectors.
        Module1.InitializeQueryVectorIterator(result, (std.QueryVector*)*(int*)((nint)pThis + 16), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static uint GetQueryVectorVectorSize(std.QueryVectorVector* pThis)
    {
        // Size is (end - begin) / 24; 48 bytes between begin and end give 2 inner vectors.
        return (uint)((*(int*)((nint)pThis + 16) - *(int*)((nint)pThis + 12)) / 24);
    }

    internal unsafe static std.QueryVector* FillQueryVectorRange(std.QueryVectorVector* pThis, std.QueryVector* _Ptr, uint _Count, std.QueryVector* _Val)
    {
        Module1.UninitializedFillQueryVector(_Ptr, _Count, _Val, (std.QueryVectorBufferAllocator*)((nint)pThis + 8));
        // Returns the slot after the filled range, at 24 bytes per QueryVector; a count of 2
        // returns _Ptr + 48.
        return (std.QueryVector*)((nint)_Ptr + (int)(_Count * 24u));
    }

    internal unsafe static void DeallocateULongBuffer(std.ULongBufferAllocator* allocator, ulong* _Ptr, uint count)
    {
        // The count argument is not read; the whole block is returned with delete.
        Module1.delete((void*)_Ptr);
    }

    internal unsafe static void DeallocateULongRange(std.ULongVector* pThis, ulong* _First, ulong* _Last)
    {
        // Passes the allocator at offset 8 along to DestroyULongRange, which does nothing for
        // ulongs.
        Module1.DestroyULongRange(_First, _Last, (std.ULongBufferAllocator*)((nint)pThis + 8));
    }

    internal unsafe static void DeallocateFieldTypeRange(std.FieldTypeVector* pThis, FoX.eDatabaseFieldType* _First, FoX.eDatabaseFieldType* _Last)
    {
        // Passes the allocator at offset 8 to DestroyFieldTypeRange, which destroys each slot
        // without freeing memory.
        Module1.DestroyFieldTypeRange(_First, _Last, (std.FieldTypeBufferAllocator*)((nint)pThis + 8));
    }

    internal unsafe static std.QueryVectorIterator* GetQueryVectorVectorBegin(std.QueryVectorVector* pThis, std.QueryVectorIterator* result)
    {
        Module1.InitializeQueryVectorIterator(result, (std.QueryVector*)*(int*)((nint)pThis + 12), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static int bsz(std.hn* pThis, std.hn* _Right)
    {
        // Unless acp on this iterator and aco on the pair both return true,
        // _invalid_parameter_noinfo is called before the distance is computed.
        if (!(Module1.acp((std._Iterator_base_aux*)pThis) && Module1.aco((std._Iterator_base_aux*)pThis, (std._Iterator_base_aux*)_Right)))
        {
            Module1._invalid_parameter_noinfo();
        }
        // Distance is the byte difference of the pointers at offset 4 divided by 28; iterators 84
        // bytes apart give 3.
        return (*(int*)((nint)pThis + 4) - *(int*)((nint)_Right + 4)) / 28;
    }

    internal unsafe static std.FieldTypeIterator* InitializeFieldTypeIterator(std.FieldTypeIterator* pThis, FoX.eDatabaseFieldType* _Ptr, std._Container_base_aux* _Pvector)
    {
        // Forwards to InitializeFieldTypeBounds, which performs the container and range check, and
        // returns the same iterator.
        Module1.InitializeFieldTypeBounds((std.FieldTypeBounds*)pThis, _Ptr, _Pvector);
        return pThis;
    }

    internal unsafe static int FieldTypeIteratorDifference(std.FieldTypeBounds* pThis, std.FieldTypeBounds* _Right)
    {
        if (!(Module1.acp((std._Iterator_base_aux*)pThis) && Module1.aco((std._Iterator_base_aux*)pThis, (std._Iterator_base_aux*)_Right)))
        {
            Module1._invalid_parameter_noinfo();
        }
        // The signed shift keeps the sign, so an iterator 8 bytes before _Right gives -2.
        return *(int*)((nint)pThis + 4) - *(int*)((nint)_Right + 4) >> 2;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal unsafe static bool FieldTypeIteratorNotEquals(std.FieldTypeBounds* pThis, std.FieldTypeBounds* _Right)
    {
        // Goes through FieldTypeIteratorEquals, so the same acp and aco checks run before the
        // comparison.
        return !Module1.FieldTypeIteratorEquals(pThis, _Right);
    }

    internal unsafe static std.QueryVectorIterator* InitializeQueryVectorIterator(std.QueryVectorIterator* pThis, std.QueryVector* _Ptr, std._Container_base_aux* _Pvector)
    {
        // Forwards to InitializeQueryVectorBounds for the container and range check and returns
        // the same iterator.
        Module1.InitializeQueryVectorBounds((std.QueryVectorBounds*)pThis, _Ptr, _Pvector);
        return pThis;
    }

    internal unsafe static int QueryVectorIteratorDifference(std.QueryVectorBounds* pThis, std.QueryVectorBounds* _Right)
    {
        if (!(Module1.acp((std._Iterator_base_aux*)pThis) && Module1.aco((std._Iterator_base_aux*)pThis, (std._Iterator_base_aux*)_Right)))
        {
            Module1._invalid_parameter_noinfo();
        }
        // Integer division by 24 turns the byte distance into a QueryVector count; 72 bytes give
        // 3.
        return (*(int*)((nint)pThis + 4) - *(int*)((nint)_Right + 4)) / 24;
    }

    internal unsafe static uint GetFieldTypeMaxSize(std.FieldTypeVector* pThis)
    {
        // Reports the fixed limit returned by GetFieldTypeMaxElementCapacity for the allocator at
        // offset 8.
        return Module1.GetFieldTypeMaxElementCapacity((std.FieldTypeBufferAllocator*)((nint)pThis + 8));
    }

    internal unsafe static void DeallocateFieldTypeBuffer(std.FieldTypeBufferAllocator* allocator, FoX.eDatabaseFieldType* _Ptr, uint count)
    {
        // The count is not read; delete releases the whole block.
        Module1.delete((void*)_Ptr);
    }

    internal unsafe static FoX.eDatabaseFieldType* AllocateFieldTypeBuffer(std.FieldTypeBufferAllocator* pThis, uint _Count)
    {
        // The element count is passed on with a second argument of 0 to AllocateFieldTypeEntries,
        // whose result is returned directly.
        return Module1.AllocateFieldTypeEntries(_Count, 0);
    }

    internal unsafe static uint GetQueryVectorMaxSize(std.QueryVectorVector* pThis)
    {
        // Reports the fixed limit from GetQueryVectorMaxElementCapacity for the allocator at
        // offset 8.
        return Module1.GetQueryVectorMaxElementCapacity((std.QueryVectorBufferAllocator*)((nint)pThis + 8));
    }

    internal unsafe static void DeallocateQueryVectorRange(std.QueryVectorVector* pThis, std.QueryVector* _First, std.QueryVector* _Last)
    {
        Module1.DestroyQueryVectorRange(_First, _Last, (std.QueryVectorBufferAllocator*)((nint)pThis + 8));
    }

    internal unsafe static void DeallocateQueryVectorBuffer(std.QueryVectorBufferAllocator* pThis, std.QueryVector* _Ptr, uint count)
    {
        // The count is not read; delete releases the whole block.
        Module1.delete((void*)_Ptr);
    }

    internal unsafe static std.QueryVector* AllocateQueryVectorBuffer(std.QueryVectorBufferAllocator* pThis, uint _Count)
    {
        // Passes _Count and 0 to AllocateQueryVectorEntries and returns its result.
        return Module1.AllocateQueryVectorEntries(_Count, 0);
    }

    internal unsafe static std.ln* btq(std.ln* pThis, int _Off)
    {
        // Advancing is done by buc with a 28-byte stride; this method returns the same iterator.
        Module1.buc((std.hn*)pThis, _Off);
        return pThis;
    }

    internal unsafe static std.FieldTypeIterator* OffsetFieldTypeIterator(std.FieldTypeIterator* pThis, int _Off)
    {
        // AdvanceFieldTypeIterator checks the move against the container bounds before storing the
        // new pointer.
        Module1.AdvanceFieldTypeIterator((std.FieldTypeBounds*)pThis, _Off);
        return pThis;
    }

    internal unsafe static std.FieldTypeBounds* InitializeFieldTypeBounds(std.FieldTypeBounds* pThis, FoX.eDatabaseFieldType* _Ptr, std._Container_base_aux* _Pvector)
    {
        // The base part is reset before any check, so a rejected pointer still leaves a cleared
        // iterator.
        Module1.ClearFieldTypeIteratorBase((std.FieldTypeIteratorBase*)pThis);
        // The pointer must lie between the container's begin (offset 12) and end (offset 16), both
        // included; with begin 0x2000 and end 0x2010, 0x2010 is accepted and 0x2014 is not.
        if (_Pvector == null || (uint)*(int*)((nint)_Pvector + 12) > (nuint)_Ptr || (nuint)_Ptr > (uint)*(int*)((nint)_Pvector + 16))
        {
            Module1._invalid_parameter_noinfo();
        }
        // The iterator is tied to its container by acn before the element pointer is stored at
        // offset 4.
        Module1.acn((std._Iterator_base_aux*)pThis, _Pvector);
        *(int*)((nint)pThis + 4) = (int)_Ptr;
        return pThis;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal unsafe static bool FieldTypeIteratorEquals(std.FieldTypeBounds* pThis, std.FieldTypeBounds* _Right)
    {
        if (!(Module1.acp((std._Iterator_base_aux*)pThis) && Module1.aco((std._Iterator_base_aux*)pThis, (std._Iterator_base_aux*)_Right)))
        {
            Module1._invalid_parameter_noinfo();
        }
        // Two iterators are equal only when their stored pointers at offset 4 match, after the acp
        // and aco checks.
        return (*(int*)((nint)pThis + 4) == *(int*)((nint)_Right + 4) ? 1 : 0) != 0;
    }

    internal unsafe static std.QueryVectorIterator* OffsetQueryVectorIterator(std.QueryVectorIterator* pThis, int _Off)
    {
        // AdvanceQueryVectorIterator checks the move against the container bounds with a 24-byte
        // stride.
        Module1.AdvanceQueryVectorIterator((std.QueryVectorBounds*)pThis, _Off);
        return pThis;
    }

    /// <summary>
    /// Same range rule as InitializeFieldTypeBounds, applied to QueryVector elements.
    /// </summary>
    internal unsafe static std.QueryVectorBounds* InitializeQueryVectorBounds(std.QueryVectorBounds* pThis, std.QueryVector* _Ptr, std._Container_base_aux* _Pvector)
    {
        Module1.ClearQueryVectorIteratorBase((std.QueryVectorIteratorBase*)pThis);
        if (_Pvector == null || (uint)*(int*)((nint)_Pvector + 12) > (nuint)_Ptr || (nuint)_Ptr > (uint)*(int*)((nint)_Pvector + 16))
        {
            Module1._invalid_parameter_noinfo();
        }
        Module1.acn((std._Iterator_base_aux*)pThis, _Pvector);
        *(int*)((nint)pThis + 4) = (int)_Ptr;
        return pThis;
    }

    internal unsafe static std.FieldTypeIteratorBase* ClearFieldTypeIteratorBase(std.FieldTypeIteratorBase* pThis)
    {
        // Each Clear layer only forwards the same pointer down the chain, ending at acm, and
        // returns it unchanged.
        Module1.ClearFieldTypeIteratorCore((std.FieldTypeIteratorCore*)pThis);
        return pThis;
    }

    internal unsafe static std.QueryVectorIteratorBase* ClearQueryVectorIteratorBase(std.QueryVectorIteratorBase* pThis)
    {
        Module1.ClearQueryVectorIteratorCore((std.QueryVectorIteratorCore*)pThis);
        return pThis;
    }

    internal unsafe static std.FieldTypeIteratorCore* ClearFieldTypeIteratorCore(std.FieldTypeIteratorCore* pThis)
    {
        // acm receives the iterator as its base type; nothing else is written at this level.
        Module1.acm((std._Iterator_base_aux*)pThis);
        return pThis;
    }

    internal unsafe static std.QueryVectorIteratorCore* ClearQueryVectorIteratorCore(std.QueryVectorIteratorCore* pThis)
    {
        Module1.acm((std._Iterator_base_aux*)pThis);
        return pThis;
    }

    internal unsafe static std.gp* GetBeginIterator(std.QueryVector* pThis, std.gp* result)
    {
        // Builds a begin iterator over the QueryEntry elements at offset 12, tied to this vector.
        Module1.InitIteratorWithContainer(result, (std.QueryEntry*)*(int*)((nint)pThis + 12), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static std.gp* GetEndIterator(std.QueryVector* pThis, std.gp* result)
    {
        // Builds an end iterator from the pointer at offset 16.
        Module1.InitIteratorWithContainer(result, (std.QueryEntry*)*(int*)((nint)pThis + 16), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static uint GetFieldTypeMaxElementCapacity(std.FieldTypeBufferAllocator* pThis)
    {
        uint maxSize;

        // The test compares two constants and is always true, so this always returns 1073741823u,
        // which GetFieldTypeMaxSize reports.
        if (1073741823u > 0u)
        {
            maxSize = 1073741823u;
        }
        else
        {
            maxSize = 1u;
        }
        return maxSize;
    }

    internal unsafe static uint GetQueryVectorMaxElementCapacity(std.QueryVectorBufferAllocator* pThis)
    {
        uint maxSize;

        // The test is between constants, so this always returns 178956970u, the value
        // GetQueryVectorMaxSize reports.
        if (178956970u > 0u)
        {
            maxSize = 178956970u;
        }
        else
        {
            maxSize = 1u;
        }
        return maxSize;
    }

    internal unsafe static std.hn* buc(std.hn* pThis, int _Off)
    {
        // acp is checked first; only after it does the new position get tested against the
        // container.
        if (!Module1.acp((std._Iterator_base_aux*)pThis))
        {
            Module1._invalid_parameter_noinfo();
        }
        // The new address, current plus _Off * 28, must stay between the begin and end returned by
        // afr, compared as unsigned; from 0x3000 with _Off 2 the target is 0x3038.
        if ((uint)(*(int*)((nint)pThis + 4) + _Off * 28) > (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 16) || (uint)(*(int*)((nint)pThis + 4) + _Off * 28) < (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 12))
        {
            Module1._invalid_parameter_noinfo();
        }
        *(int*)((nint)pThis + 4) = *(int*)((nint)pThis + 4) + _Off * 28;
        return pThis;
    }

    internal unsafe static std.FieldTypeBounds* AdvanceFieldTypeIterator(std.FieldTypeBounds* pThis, int _Off)
    {
        if (!Module1.acp((std._Iterator_base_aux*)pThis))
        {
            Module1._invalid_parameter_noinfo();
        }
        // Same bounds rule with a 4-byte stride; from 0x2000 with _Off 3 the target is 0x200C and
        // must not exceed end.
        if ((uint)(*(int*)((nint)pThis + 4) + _Off * 4) > (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 16) || (uint)(*(int*)((nint)pThis + 4) + _Off * 4) < (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 12))
        {
            Module1._invalid_parameter_noinfo();
        }
        *(int*)((nint)pThis + 4) = *(int*)((nint)pThis + 4) + _Off * 4;
        return pThis;
    }

    internal unsafe static std.QueryVectorBounds* AdvanceQueryVectorIterator(std.QueryVectorBounds* pThis, int _Off)
    {
        if (!Module1.acp((std._Iterator_base_aux*)pThis))
        {
            Module1._invalid_parameter_noinfo();
        }
        // Same bounds rule with a 24-byte stride; a negative _Off moves backward and must not go
        // below begin.
        if ((uint)(*(int*)((nint)pThis + 4) + _Off * 24) > (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 16) || (uint)(*(int*)((nint)pThis + 4) + _Off * 24) < (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 12))
        {
            Module1._invalid_parameter_noinfo();
        }
        *(int*)((nint)pThis + 4) = *(int*)((nint)pThis + 4) + _Off * 24;
        return pThis;
    }

    internal unsafe static FoX.Care2.EdgeItem* UninitializedCopyEdge(std.EdgeItemVector* pThis, FoX.Care2.EdgeItem* _First, FoX.Care2.EdgeItem* _Last, FoX.Care2.EdgeItem* _Ptr)
    {
        // Copies EdgeItems into uninitialized storage using the allocator at offset 8 and returns
        // the end of the copy.
        return Module1.CopyEdgeRangeUninitialized(_First, _Last, _Ptr, (std.NativeCopyBlockC*)((nint)pThis + 8));
    }

    /// <summary>
    /// Returns result unchanged; source is not read.
    /// </summary>
    internal unsafe static std.ev* bum(std.ev* result, std.QueryVectorBase* source)
    {
        return result;
    }

    internal unsafe static FoX.eDatabaseFieldType* UninitializedCopyFieldType(std.FieldTypeVector* pThis, FoX.eDatabaseFieldType* _First, FoX.eDatabaseFieldType* _Last, FoX.eDatabaseFieldType* _Ptr)
    {
        // Copies field types into uninitialized storage with the allocator at offset 8 and returns
        // the end of the copy.
        return Module1.CopyFieldTypeRangeUninitialized(_First, _Last, _Ptr, (std.FieldTypeBufferAllocator*)((nint)pThis + 8));
    }

    internal unsafe static std.QueryVector* UninitializedCopyQueryVector(std.QueryVectorVector* pThis, std.QueryVector* _First, std.QueryVector* _Last, std.QueryVector* _Ptr)
    {
        // Same uninitialized copy for QueryVector elements, using the allocator at offset 8.
        return Module1.CopyQueryVectorRangeUninitialized(_First, _Last, _Ptr, (std.QueryVectorBufferAllocator*)((nint)pThis + 8));
    }

    internal unsafe static std.QueryEntry* UninitializedCopyQueryEntry(std.QueryVector* pThis, std.gp _First, std.gp _Last, std.QueryEntry* _Ptr)
    {
        // Copies the QueryEntry range given by the two iterators into uninitialized storage at
        // _Ptr, with the allocator at offset 8.
        return Module1.CopyQueryEntryRangeUninitialized(_First, _Last, _Ptr, (std.QueryVectorBase*)((nint)pThis + 8));
    }

    internal unsafe static FoX.eDatabaseFieldType* UnwrapFieldTypePointer(FoX.eDatabaseFieldType** _It)
    {
        std._Unchanged_checked_iterator_base_type_tag unchanged_checked_iterator_base_type_tag = default(std._Unchanged_checked_iterator_base_type_tag);

        // Delegates with a default unchanged-iterator tag to the overload that returns the stored
        // pointer.
        return Module1.UnwrapFieldTypePointer(_It, unchanged_checked_iterator_base_type_tag);
    }

    internal unsafe static std.random_access_iterator_tag* GetFieldTypeRandomAccessTag(std.random_access_iterator_tag* result, FoX.eDatabaseFieldType** _First, FoX.eDatabaseFieldType** _Last)
    {
        // Returns result untouched; the range pointers are not read.
        return result;
    }

    internal unsafe static std._Nonscalar_ptr_iterator_tag GetFieldTypeNonscalarTag(FoX.eDatabaseFieldType** _First, FoX.eDatabaseFieldType** _Last)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal unsafe static std._Nonscalar_ptr_iterator_tag GetQueryVectorNonscalarTag(std.QueryVector** _First, std.QueryVector** _Last)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal unsafe static std._Undefined_move_tag GetEdgeUndefinedMoveTag(FoX.Care2.EdgeItem** _First)
    {
        return default(std._Undefined_move_tag);
    }

    /// <summary>
    /// Returns a default scalar tag; the pointers are not read.
    /// </summary>
    internal unsafe static std._Scalar_ptr_iterator_tag GetULongScalarTag(ulong** _First, ulong** _Last)
    {
        return default(std._Scalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Empty body: ulongs need no per-element cleanup, so destroying a ulong range does nothing and
    /// the memory is released separately.
    /// </summary>
    internal unsafe static void DestroyULongRange(ulong* _First, ulong* _Last, std.ULongBufferAllocator* _Al, std._Scalar_ptr_iterator_tag _Scalar_ptr_iterator_tag)
    {
    }

    /// <summary>
    /// Each 4-byte field-type slot is handed to DestroyFieldTypeAt; the memory is not freed here.
    /// </summary>
    internal unsafe static void DestroyFieldTypeRange(FoX.eDatabaseFieldType* _First, FoX.eDatabaseFieldType* _Last, std.FieldTypeBufferAllocator* _Al, std._Nonscalar_ptr_iterator_tag _Nonscalar_ptr_iterator_tag)
    {
        while (_First != _Last)
        {
            Module1.DestroyFieldTypeAt(_Al, _First);
            _First = (FoX.eDatabaseFieldType*)((nint)_First + 4);
        }
    }

    /// <summary>
    /// Assigns the 4-byte value at _Val to every slot in [_First, _Last); an empty range writes
    /// nothing.
    /// </summary>
    internal unsafe static void FillFieldTypeValues(FoX.eDatabaseFieldType* _First, FoX.eDatabaseFieldType* _Last, FoX.eDatabaseFieldType* _Val)
    {
        while (_First != _Last)
        {
            *(int*)_First = *(int*)_Val;
            _First = (FoX.eDatabaseFieldType*)((nint)_First + 4);
        }
    }

    internal unsafe static std._Undefined_move_tag GetFieldTypeUndefinedMoveTag(FoX.eDatabaseFieldType** _First)
    {
        return default(std._Undefined_move_tag);
    }

    internal unsafe static std.QueryVector* UnwrapQueryVectorPointer(std.QueryVector** _It)
    {
        std._Unchanged_checked_iterator_base_type_tag unchanged_checked_iterator_base_type_tag = default(std._Unchanged_checked_iterator_base_type_tag);

        // Delegates with a default unchanged-iterator tag to the overload that returns the stored
        // QueryVector pointer.
        return Module1.UnwrapQueryVectorPointer(_It, unchanged_checked_iterator_base_type_tag);
    }
}
