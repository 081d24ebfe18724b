using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.ServiceModel;

internal partial class Module1
{
    /// <summary>
    /// Writes *_Val into _Count consecutive ints. A count of 0 returns without touching memory.
    /// </summary>
    internal unsafe static void bnt(int* _First, uint _Count, int* _Val, std._Range_checked_iterator_tag _Range_checked_iterator_tag)
    {
        while (true)
        {
            if (0u >= _Count)
            {
                return;
            }
            *_First = *_Val;
            _Count = _Count - 1u;
            _First = (int*)((nint)_First + 4);
        }
    }

    internal unsafe static FoX.Care2.ResItem* bor(FoX.Care2.ResItem** _It)
    {
        std._Unchanged_checked_iterator_base_type_tag unchanged_checked_iterator_base_type_tag = default(std._Unchanged_checked_iterator_base_type_tag);

        return Module1.bor(_It, unchanged_checked_iterator_base_type_tag);
    }

    internal unsafe static std.random_access_iterator_tag* bos(std.random_access_iterator_tag* result, FoX.Care2.ResItem** _First, FoX.Care2.ResItem** _Last)
    {
        return result;
    }

    internal unsafe static std._Nonscalar_ptr_iterator_tag bot(FoX.Care2.ResItem** _First, FoX.Care2.ResItem** _Last)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Destroys each 8-byte item in [_First, _Last) in place; the memory is not released here.
    /// </summary>
    internal unsafe static void boc(FoX.Care2.ResItem* _First, FoX.Care2.ResItem* _Last, std.NativeCopyBlockH* _Al, std._Nonscalar_ptr_iterator_tag _Nonscalar_ptr_iterator_tag)
    {
        while (_First != _Last)
        {
            Module1.boy(_Al, _First);
            _First = (FoX.Care2.ResItem*)((nint)_First + 8);
        }
    }

    internal unsafe static FoX.Care2.ResItem* bow(std.KeyEntry* pThis, std.hv _First, std.hv _Last, FoX.Care2.ResItem* _Ptr)
    {
        return Module1.bpc(_First, _Last, _Ptr, (std.NativeCopyBlockH*)((nint)pThis + 8));
    }

    internal unsafe static std.ev* box(std.ev* result, std.NativeCopyBlockH* source)
    {
        return result;
    }

    internal unsafe static void boy(std.NativeCopyBlockH* allocator, FoX.Care2.ResItem* _Ptr)
    {
        Module1.bpd(_Ptr);
    }

    internal unsafe static FoX.Care2.ResItem64* boz(std.ResItem64Iterator* _It, std._Different_checked_iterator_base_type_tag _Different_checked_iterator_base_type_tag)
    {
        return Module1.bpf(_It);
    }

    internal unsafe static FoX.Care2.ResItem* bor(FoX.Care2.ResItem** _It, std._Unchanged_checked_iterator_base_type_tag _Unchanged_checked_iterator_base_type_tag)
    {
        return *_It;
    }

    /// <summary>
    /// Copies item by item and returns the destination position one past the last copied item. An
    /// empty range returns _Dest unchanged.
    /// </summary>
    internal unsafe static FoX.Care2.ResItem* bpa(FoX.Care2.ResItem* _First, FoX.Care2.ResItem* _Last, FoX.Care2.ResItem* _Dest, std.forward_iterator_tag forward_iterator_tag, std._Nonscalar_ptr_iterator_tag _Nonscalar_ptr_iterator_tag, std._Range_checked_iterator_tag _Range_checked_iterator_tag)
    {
        while (_First != _Last)
        {
            Module1.CopyResultItem(_Dest, _First);
            _First = (FoX.Care2.ResItem*)((nint)_First + 8);
            _Dest = (FoX.Care2.ResItem*)((nint)_Dest + 8);
        }
        return _Dest;
    }

    /// <summary>
    /// Passes flags 0, so elements are destroyed but not deleted one by one; their block is
    /// released separately.
    /// </summary>
    internal unsafe static void bpd(FoX.Care2.ResItem* _Ptr)
    {
        Module1.bpe(_Ptr, 0u);
    }

    /// <summary>
    /// Bit 0 of flags decides whether the memory is released after the item is destroyed. With 0
    /// the item is only destroyed in place, and its storage stays owned by the container.
    /// </summary>
    internal unsafe static void* bpe(FoX.Care2.ResItem* item, uint flags)
    {
        Module1.DestroyResultItem(item);
        if ((flags & 1u) != 0u)
        {
            Module1.delete((void*)item);
        }
        return (void*)item;
    }

    /// <summary>
    /// The raw element pointer sits at offset 4 of the checked iterator, after the container link.
    /// </summary>
    internal unsafe static FoX.Care2.ResItem64* bpf(std.ResItem64Iterator* _It)
    {
        return (FoX.Care2.ResItem64*)*(int*)((nint)_It + 4);
    }

    internal unsafe static void bpg(std.NativeCopyBlockH* allocator, FoX.Care2.ResItem* _Ptr, FoX.Care2.ResItem* _Val)
    {
        Module1.bpk(_Ptr, _Val);
    }

    internal unsafe static FoX.Care2.ResItem* bph(std.hv* _It)
    {
        std._Different_checked_iterator_base_type_tag _Different_checked_iterator_base_type_tag = default(std._Different_checked_iterator_base_type_tag);

        return Module1.bpl(_It, _Different_checked_iterator_base_type_tag);
    }

    internal unsafe static std._Nonscalar_ptr_iterator_tag bpi(std.hv* _It, FoX.Care2.ResItem** _Ptr)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal unsafe static FoX.Care2.ResItem* bpl(std.hv* _It, std._Different_checked_iterator_base_type_tag _Different_checked_iterator_base_type_tag)
    {
        return Module1.bpm(_It);
    }

    /// <summary>
    /// As in bpf, the element pointer is read from offset 4.
    /// </summary>
    internal unsafe static FoX.Care2.ResItem* bpm(std.hv* _It)
    {
        return (FoX.Care2.ResItem*)*(int*)((nint)_It + 4);
    }

    /// <summary>
    /// bpu runs with the database name before the count is read, so the count reflects whatever
    /// state that call leaves. The same order applies in bqc and bqd.
    /// </summary>
    internal unsafe static uint bpv(FoX.KSMS.mxRemoteRecordSearch* pThis, std.QueryEntry* sDatabaseName)
    {
        Module1.bpu(pThis, sDatabaseName);
        return Module1.brf((RecordSearchBase*)pThis).GetFieldCount();
    }

    internal unsafe static uint bqc(FoX.KSMS.mxRemoteRecordSearch* pThis, std.QueryEntry* sDatabaseName)
    {
        Module1.bpu(pThis, sDatabaseName);
        return Module1.brf((RecordSearchBase*)pThis).GetSubstitutionPairCount();
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal unsafe static bool bqd(FoX.KSMS.mxRemoteRecordSearch* pThis, std.QueryEntry* sDatabaseName)
    {
        Module1.bpu(pThis, sDatabaseName);
        return Module1.brf((RecordSearchBase*)pThis).GetIgnoreCase();
    }

    internal unsafe static int bqe(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        return Module1.brf((RecordSearchBase*)pThis).GetHostCount();
    }

    /// <summary>
    /// The index refers to the position in the host list of the managed search object. Moving or
    /// removing a host changes the index of the hosts after it.
    /// </summary>
    internal unsafe static void bqg(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex)
    {
        Module1.brf((RecordSearchBase*)pThis).RemoveHost(nIndex);
    }

    internal unsafe static void bqh(FoX.KSMS.mxRemoteRecordSearch* pThis, int nHostIndex, int nNewIndex)
    {
        Module1.brf((RecordSearchBase*)pThis).MoveHost(nHostIndex, nNewIndex);
    }

    internal unsafe static void bqj(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex, std.QueryEntry* sHostname)
    {
        // The native string buffer is copied into a new managed string, so the native source can
        // change afterwards without affecting the stored host name.
        Module1.brf((RecordSearchBase*)pThis).SetHostname(nIndex, new string(Module1.GetStreamBuffer(sHostname)));
    }

    internal unsafe static int bqk(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex)
    {
        return Module1.brf((RecordSearchBase*)pThis).GetDBPort(nIndex);
    }

    internal unsafe static void bql(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex, int nPort)
    {
        Module1.brf((RecordSearchBase*)pThis).SetDBPort(nIndex, nPort);
    }

    internal unsafe static void bqm(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        Module1.brf((RecordSearchBase*)pThis).ResetHosts();
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal unsafe static bool bqq(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        return Module1.brf((RecordSearchBase*)pThis).UpdateFallBackCache();
    }

    internal unsafe static FoX.KSMS.eProbeResult bqr(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        return Module1.brf((RecordSearchBase*)pThis).ProbeForServer();
    }

    /// <summary>
    /// This overload probes only the host at nHostIndex, while the overload without an index leaves
    /// the host choice to the managed object.
    /// </summary>
    internal unsafe static FoX.KSMS.eProbeResult bqr(FoX.KSMS.mxRemoteRecordSearch* pThis, int nHostIndex)
    {
        return Module1.brf((RecordSearchBase*)pThis).ProbeForServer(nHostIndex);
    }

    internal unsafe static FoX.KSMS.eProbeResult bqs(FoX.KSMS.mxRemoteRecordSearch* pThis, std.QueryEntry* sDBName)
    {
        return Module1.brf((RecordSearchBase*)pThis).ProbeForDatabase(new string(Module1.GetStreamBuffer(sDBName)));
    }

    internal unsafe static void bqv(FoX.KSMS.mxRemoteRecordSearch* pThis, FoX.eScriptExecutionMode eMode)
    {
        Module1.brf((RecordSearchBase*)pThis).SetScriptExecutionMode(eMode);
    }

    internal unsafe static FoX.eScriptExecutionMode bqw(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        return Module1.brf((RecordSearchBase*)pThis).GetScriptExecutionMode();
    }

    internal unsafe static FoX.KSMS.eDBExecutionMode bqx(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex)
    {
        return Module1.brf((RecordSearchBase*)pThis).GetDBMode(nIndex);
    }

    internal unsafe static void bqy(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex, FoX.KSMS.eDBExecutionMode eMode)
    {
        Module1.brf((RecordSearchBase*)pThis).SetDBMode(nIndex, eMode);
    }

    internal unsafe static void bra(FoX.KSMS.mxRemoteRecordSearch* pThis, int nIndex, std.QueryEntry* sInstanceName)
    {
        Module1.brf((RecordSearchBase*)pThis).SetInstanceName(nIndex, new string(Module1.GetStreamBuffer(sInstanceName)));
    }

    /// <summary>
    /// Does the same as bqm.
    /// </summary>
    internal unsafe static void brb(FoX.KSMS.mxRemoteRecordSearch* pThis)
    {
        Module1.brf((RecordSearchBase*)pThis).ResetHosts();
    }

    [DebuggerStepThrough]
    internal unsafe static RecordSearchBase* DuplicateGCHandle(RecordSearchBase* pThis)
    {
        *(IntPtr*)pThis = (IntPtr)GCHandle.Alloc(null);
        return pThis;
    }

    [DebuggerStepThrough]
    internal unsafe static RecordSearchBase* SetGCHandleTarget(RecordSearchBase* pThis, FoX.KSMS.mRemoteRecordSearch t)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        gCHandle.Target = t;
        return pThis;
    }

    /// <summary>
    /// Native objects of this kind keep a GCHandle in their first pointer-sized slot, and every
    /// bridge call reaches the managed search object through it. If that slot was never filled by
    /// DuplicateGCHandle or was already freed, the cast here fails or returns null.
    /// </summary>
    internal unsafe static FoX.KSMS.mRemoteRecordSearch brf(RecordSearchBase* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        return (FoX.KSMS.mRemoteRecordSearch)gCHandle.Target;
    }

    internal unsafe static NativeSizedBlockA* brg(NativeSizedBlockA* pThis, Exception t)
    {
        *(IntPtr*)pThis = (IntPtr)GCHandle.Alloc(t);
        return pThis;
    }

    /// <summary>
    /// This is the copy path. It allocates a second, independent handle to the same exception, so
    /// source and destination each own a handle and each must be freed on its own.
    /// </summary>
    [SpecialName]
    internal unsafe static NativeSizedBlockA* brg(NativeSizedBlockA* destination, NativeSizedBlockA* source)
    {
        IntPtr ptrPtr = *(IntPtr*)source;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        *(IntPtr*)destination = (IntPtr)GCHandle.Alloc(gCHandle.Target);
        return destination;
    }

    [DebuggerStepThrough]
    internal unsafe static void brh(NativeSizedBlockA* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        gCHandle.Free();
        *(int*)pThis = 0;
    }

    internal unsafe static Exception bri(NativeSizedBlockA* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        return (Exception)gCHandle.Target;
    }

    internal unsafe static NativeSizedBlockB* brj(NativeSizedBlockB* pThis, EndpointNotFoundException t)
    {
        *(IntPtr*)pThis = (IntPtr)GCHandle.Alloc(t);
        return pThis;
    }

    /// <summary>
    /// Same copy rule as the exception block: each copy holds its own handle to the one
    /// EndpointNotFoundException.
    /// </summary>
    [SpecialName]
    internal unsafe static NativeSizedBlockB* brj(NativeSizedBlockB* destination, NativeSizedBlockB* source)
    {
        IntPtr ptrPtr = *(IntPtr*)source;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        *(IntPtr*)destination = (IntPtr)GCHandle.Alloc(gCHandle.Target);
        return destination;
    }

    [DebuggerStepThrough]
    internal unsafe static void brk(NativeSizedBlockB* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        gCHandle.Free();
        *(int*)pThis = 0;
    }

    internal unsafe static EndpointNotFoundException brl(NativeSizedBlockB* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        return (EndpointNotFoundException)gCHandle.Target;
    }

    /// <summary>
    /// Behaves exactly like brl and returns the same target without freeing or changing the handle.
    /// </summary>
    internal unsafe static EndpointNotFoundException brm(NativeSizedBlockB* pThis)
    {
        IntPtr ptrPtr = *(IntPtr*)pThis;
        GCHandle gCHandle = (GCHandle)ptrPtr;
        return (EndpointNotFoundException)gCHandle.Target;
    }

    /// <summary>
    /// Element count of an 8-byte-element vector: (last - first) &gt;&gt; 3. For example, first
    /// 0x1000 and last 0x1018 give 24 bytes, which is 3 elements.
    /// </summary>
    internal unsafe static uint bro(std.nl* pThis)
    {
        return (uint)(*(int*)((nint)pThis + 16) - *(int*)((nint)pThis + 12) >> 3);
    }

    /// <summary>
    /// A position equal to or past the count goes to the invalid-parameter handler instead of being
    /// read.
    /// </summary>
    internal unsafe static ulong* brp(std.nl* pThis, uint _Pos)
    {
        if (_Pos >= Module1.bro(pThis))
        {
            Module1._invalid_parameter_noinfo();
        }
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

    /// <summary>
    /// Fills _Count items of 28 bytes and returns _Ptr + _Count * 28. For example, 3 items advance
    /// 84 bytes.
    /// </summary>
    internal unsafe static FoX.Care2.EdgeItem* brw(std.EdgeItemVector* pThis, FoX.Care2.EdgeItem* _Ptr, uint _Count, FoX.Care2.EdgeItem* _Val)
    {
        Module1.buf(_Ptr, _Count, _Val, (std.NativeCopyBlockC*)((nint)pThis + 8));
        return (FoX.Care2.EdgeItem*)((nint)_Ptr + (int)(_Count * 28u));
    }

    /// <summary>
    /// When the begin pointer is null there is nothing to destroy or free; the three pointers are
    /// still zeroed.
    /// </summary>
    internal unsafe static void brx(std.QueryVector* pThis)
    {
        if (*(int*)((nint)pThis + 12) != 0)
        {
            Module1.DestroyRange(pThis, (std.QueryEntry*)*(int*)((nint)pThis + 12), (std.QueryEntry*)*(int*)((nint)pThis + 16));
            // Capacity in elements is (end of storage - begin) / 28. For example, 140 bytes is 5
            // entries; the whole allocated block is released, not just the used part.
            Module1.DeallocateBlock((std.QueryVectorBase*)((nint)pThis + 8), (std.QueryEntry*)*(int*)((nint)pThis + 12), (uint)((*(int*)((nint)pThis + 20) - *(int*)((nint)pThis + 12)) / 28));
        }
        *(int*)((nint)pThis + 12) = 0;
        *(int*)((nint)pThis + 16) = 0;
        *(int*)((nint)pThis + 20) = 0;
    }

    internal unsafe static std.QueryVectorBase* bsa(std.QueryVectorBase* pThis)
    {
        return pThis;
    }

    [SpecialName]
    internal unsafe static std.QueryVectorBase* bsa(std.QueryVectorBase* pThis, std.QueryVectorBase* source)
    {
        return pThis;
    }

    /// <summary>
    /// Same teardown for 8-byte elements: the capacity is the byte span &gt;&gt; 3. The pointers
    /// are zeroed afterwards so a repeated call sees an empty vector.
    /// </summary>
    internal unsafe static void bsb(std.nl* pThis)
    {
        if (*(int*)((nint)pThis + 12) != 0)
        {
            Module1.bss(pThis, (ulong*)*(int*)((nint)pThis + 12), (ulong*)*(int*)((nint)pThis + 16));
            Module1.bsq((std.nu*)((nint)pThis + 8), (ulong*)*(int*)((nint)pThis + 12), (uint)(*(int*)((nint)pThis + 20) - *(int*)((nint)pThis + 12) >> 3));
        }
        *(int*)((nint)pThis + 12) = 0;
        *(int*)((nint)pThis + 16) = 0;
        *(int*)((nint)pThis + 20) = 0;
    }

    /// <summary>
    /// Capacity is 0 for a vector that never allocated; otherwise it is the byte span &gt;&gt; 2,
    /// for 4-byte field types.
    /// </summary>
    internal unsafe static uint bsd(std.nm* pThis)
    {
        int capacity;

        if (*(int*)((nint)pThis + 12) == 0)
        {
            capacity = 0;
        }
        else
        {
            capacity = *(int*)((nint)pThis + 20) - *(int*)((nint)pThis + 12) >> 2;
        }
        return (uint)capacity;
    }

    internal unsafe static std.ns* bse(std.nm* pThis, std.ns* result)
    {
        Module1.bta(result, (FoX.eDatabaseFieldType*)*(int*)((nint)pThis + 12), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static std.ns* bsf(std.nm* pThis, std.ns* result)
    {
        Module1.bta(result, (FoX.eDatabaseFieldType*)*(int*)((nint)pThis + 16), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static uint bsg(std.nm* pThis)
    {
        return (uint)(*(int*)((nint)pThis + 16) - *(int*)((nint)pThis + 12) >> 2);
    }

    /// <summary>
    /// Returns the position just past the filled range: _Ptr + _Count * 4.
    /// </summary>
    internal unsafe static FoX.eDatabaseFieldType* bsj(std.nm* pThis, FoX.eDatabaseFieldType* _Ptr, uint _Count, FoX.eDatabaseFieldType* _Val)
    {
        Module1.buh(_Ptr, _Count, _Val, (std.nx*)((nint)pThis + 8));
        return (FoX.eDatabaseFieldType*)((nint)_Ptr + (int)(_Count * 4u));
    }

    /// <summary>
    /// Capacity in 24-byte QueryVector elements. For example, 72 bytes gives 3.
    /// </summary>
    internal unsafe static uint bsk(std.nn* pThis)
    {
        int capacity;

        if (*(int*)((nint)pThis + 12) == 0)
        {
            capacity = 0;
        }
        else
        {
            capacity = (*(int*)((nint)pThis + 20) - *(int*)((nint)pThis + 12)) / 24;
        }
        return (uint)capacity;
    }

    internal unsafe static std.nt* bsl(std.nn* pThis, std.nt* result)
    {
        Module1.bte(result, (std.QueryVector*)*(int*)((nint)pThis + 16), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static uint bsm(std.nn* pThis)
    {
        return (uint)((*(int*)((nint)pThis + 16) - *(int*)((nint)pThis + 12)) / 24);
    }

    /// <summary>
    /// Returns _Ptr + _Count * 24.
    /// </summary>
    internal unsafe static std.QueryVector* bso(std.nn* pThis, std.QueryVector* _Ptr, uint _Count, std.QueryVector* _Val)
    {
        Module1.bui(_Ptr, _Count, _Val, (std.oa*)((nint)pThis + 8));
        return (std.QueryVector*)((nint)_Ptr + (int)(_Count * 24u));
    }

    internal unsafe static void bsq(std.nu* allocator, ulong* _Ptr, uint count)
    {
        Module1.delete((void*)_Ptr);
    }

    internal unsafe static void bss(std.nl* pThis, ulong* _First, ulong* _Last)
    {
        Module1.bun(_First, _Last, (std.nu*)((nint)pThis + 8));
    }

    internal unsafe static void bsu(std.nm* pThis, FoX.eDatabaseFieldType* _First, FoX.eDatabaseFieldType* _Last)
    {
        Module1.buo(_First, _Last, (std.nx*)((nint)pThis + 8));
    }

    internal unsafe static std.nt* bsw(std.nn* pThis, std.nt* result)
    {
        Module1.bte(result, (std.QueryVector*)*(int*)((nint)pThis + 12), (std._Container_base_aux*)pThis);
        return result;
    }

    /// <summary>
    /// Both iterators must belong to the same container. The distance is the byte difference / 28;
    /// for example, 84 bytes gives 3.
    /// </summary>
    internal unsafe static int bsz(std.hn* pThis, std.hn* _Right)
    {
        if (!(Module1.acp((std._Iterator_base_aux*)pThis) && Module1.aco((std._Iterator_base_aux*)pThis, (std._Iterator_base_aux*)_Right)))
        {
            Module1._invalid_parameter_noinfo();
        }
        return (*(int*)((nint)pThis + 4) - *(int*)((nint)_Right + 4)) / 28;
    }

    internal unsafe static std.ns* bta(std.ns* pThis, FoX.eDatabaseFieldType* _Ptr, std._Container_base_aux* _Pvector)
    {
        Module1.bts((std.nh*)pThis, _Ptr, _Pvector);
        return pThis;
    }

    /// <summary>
    /// The distance for 4-byte elements is the byte difference &gt;&gt; 2 and requires the same
    /// container.
    /// </summary>
    internal unsafe static int btc(std.nh* pThis, std.nh* _Right)
    {
        if (!(Module1.acp((std._Iterator_base_aux*)pThis) && Module1.aco((std._Iterator_base_aux*)pThis, (std._Iterator_base_aux*)_Right)))
        {
            Module1._invalid_parameter_noinfo();
        }
        return *(int*)((nint)pThis + 4) - *(int*)((nint)_Right + 4) >> 2;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal unsafe static bool btd(std.nh* pThis, std.nh* _Right)
    {
        return !Module1.btt(pThis, _Right);
    }

    internal unsafe static std.nt* bte(std.nt* pThis, std.QueryVector* _Ptr, std._Container_base_aux* _Pvector)
    {
        Module1.btv((std.ni*)pThis, _Ptr, _Pvector);
        return pThis;
    }

    /// <summary>
    /// The distance for 24-byte elements requires the same container.
    /// </summary>
    internal unsafe static int btg(std.ni* pThis, std.ni* _Right)
    {
        if (!(Module1.acp((std._Iterator_base_aux*)pThis) && Module1.aco((std._Iterator_base_aux*)pThis, (std._Iterator_base_aux*)_Right)))
        {
            Module1._invalid_parameter_noinfo();
        }
        return (*(int*)((nint)pThis + 4) - *(int*)((nint)_Right + 4)) / 24;
    }

    internal unsafe static uint bth(std.nm* pThis)
    {
        return Module1.bua((std.nx*)((nint)pThis + 8));
    }

    internal unsafe static void btj(std.nx* allocator, FoX.eDatabaseFieldType* _Ptr, uint count)
    {
        Module1.delete((void*)_Ptr);
    }

    internal unsafe static FoX.eDatabaseFieldType* btk(std.nx* pThis, uint _Count)
    {
        return Module1.buw(_Count, 0);
    }

    internal unsafe static uint btl(std.nn* pThis)
    {
        return Module1.bub((std.oa*)((nint)pThis + 8));
    }

    internal unsafe static void btm(std.nn* pThis, std.QueryVector* _First, std.QueryVector* _Last)
    {
        Module1.bux(_First, _Last, (std.oa*)((nint)pThis + 8));
    }

    internal unsafe static void bto(std.oa* pThis, std.QueryVector* _Ptr, uint count)
    {
        Module1.delete((void*)_Ptr);
    }

    internal unsafe static std.QueryVector* btp(std.oa* pThis, uint _Count)
    {
        return Module1.buy(_Count, 0);
    }

    internal unsafe static std.ln* btq(std.ln* pThis, int _Off)
    {
        Module1.buc((std.hn*)pThis, _Off);
        return pThis;
    }

    internal unsafe static std.ns* btr(std.ns* pThis, int _Off)
    {
        Module1.bud((std.nh*)pThis, _Off);
        return pThis;
    }

    /// <summary>
    /// The pointer must lie within [begin, end] of the owning container; end itself is allowed as
    /// the one-past-last position. A null container is rejected.
    /// </summary>
    internal unsafe static std.nh* bts(std.nh* pThis, FoX.eDatabaseFieldType* _Ptr, std._Container_base_aux* _Pvector)
    {
        Module1.btw((std.od*)pThis);
        if (_Pvector == null || (uint)*(int*)((nint)_Pvector + 12) > (nuint)_Ptr || (nuint)_Ptr > (uint)*(int*)((nint)_Pvector + 16))
        {
            Module1._invalid_parameter_noinfo();
        }
        Module1.acn((std._Iterator_base_aux*)pThis, _Pvector);
        *(int*)((nint)pThis + 4) = (int)_Ptr;
        return pThis;
    }

    /// <summary>
    /// Comparing iterators from different containers goes to the invalid-parameter handler.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal unsafe static bool btt(std.nh* pThis, std.nh* _Right)
    {
        if (!(Module1.acp((std._Iterator_base_aux*)pThis) && Module1.aco((std._Iterator_base_aux*)pThis, (std._Iterator_base_aux*)_Right)))
        {
            Module1._invalid_parameter_noinfo();
        }
        return (*(int*)((nint)pThis + 4) == *(int*)((nint)_Right + 4) ? 1 : 0) != 0;
    }

    internal unsafe static std.nt* btu(std.nt* pThis, int _Off)
    {
        Module1.bue((std.ni*)pThis, _Off);
        return pThis;
    }

    /// <summary>
    /// Same range rule as bts, applied to QueryVector elements.
    /// </summary>
    internal unsafe static std.ni* btv(std.ni* pThis, std.QueryVector* _Ptr, std._Container_base_aux* _Pvector)
    {
        Module1.btx((std.oe*)pThis);
        if (_Pvector == null || (uint)*(int*)((nint)_Pvector + 12) > (nuint)_Ptr || (nuint)_Ptr > (uint)*(int*)((nint)_Pvector + 16))
        {
            Module1._invalid_parameter_noinfo();
        }
        Module1.acn((std._Iterator_base_aux*)pThis, _Pvector);
        *(int*)((nint)pThis + 4) = (int)_Ptr;
        return pThis;
    }

    internal unsafe static std.od* btw(std.od* pThis)
    {
        Module1.bty((std.of*)pThis);
        return pThis;
    }

    internal unsafe static std.oe* btx(std.oe* pThis)
    {
        Module1.btz((std.og*)pThis);
        return pThis;
    }

    internal unsafe static std.of* bty(std.of* pThis)
    {
        Module1.acm((std._Iterator_base_aux*)pThis);
        return pThis;
    }

    internal unsafe static std.og* btz(std.og* pThis)
    {
        Module1.acm((std._Iterator_base_aux*)pThis);
        return pThis;
    }

    internal unsafe static std.gp* GetBeginIterator(std.QueryVector* pThis, std.gp* result)
    {
        Module1.InitIteratorWithContainer(result, (std.QueryEntry*)*(int*)((nint)pThis + 12), (std._Container_base_aux*)pThis);
        return result;
    }

    internal unsafe static std.gp* GetEndIterator(std.QueryVector* pThis, std.gp* result)
    {
        Module1.InitIteratorWithContainer(result, (std.QueryEntry*)*(int*)((nint)pThis + 16), (std._Container_base_aux*)pThis);
        return result;
    }

    /// <summary>
    /// Largest element count for 4-byte elements whose byte size still fits in 32 bits: 1073741823
    /// * 4 = 4294967292.
    /// </summary>
    internal unsafe static uint bua(std.nx* pThis)
    {
        uint maxSize;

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

    /// <summary>
    /// Largest element count for 24-byte elements: 4294967295 / 24 rounds down to 178956970. The
    /// else branch is never taken because the constant is non-zero.
    /// </summary>
    internal unsafe static uint bub(std.oa* pThis)
    {
        uint maxSize;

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

    /// <summary>
    /// The step is _Off * 28 bytes. For example, an offset of 2 moves 56 bytes. The result must
    /// stay within [begin, end] of the container, or the invalid-parameter handler runs.
    /// </summary>
    internal unsafe static std.hn* buc(std.hn* pThis, int _Off)
    {
        if (!Module1.acp((std._Iterator_base_aux*)pThis))
        {
            Module1._invalid_parameter_noinfo();
        }
        if ((uint)(*(int*)((nint)pThis + 4) + _Off * 28) > (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 16) || (uint)(*(int*)((nint)pThis + 4) + _Off * 28) < (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 12))
        {
            Module1._invalid_parameter_noinfo();
        }
        *(int*)((nint)pThis + 4) = *(int*)((nint)pThis + 4) + _Off * 28;
        return pThis;
    }

    /// <summary>
    /// Same bounds rule with a 4-byte step. For example, an offset of 3 moves 12 bytes.
    /// </summary>
    internal unsafe static std.nh* bud(std.nh* pThis, int _Off)
    {
        if (!Module1.acp((std._Iterator_base_aux*)pThis))
        {
            Module1._invalid_parameter_noinfo();
        }
        if ((uint)(*(int*)((nint)pThis + 4) + _Off * 4) > (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 16) || (uint)(*(int*)((nint)pThis + 4) + _Off * 4) < (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 12))
        {
            Module1._invalid_parameter_noinfo();
        }
        *(int*)((nint)pThis + 4) = *(int*)((nint)pThis + 4) + _Off * 4;
        return pThis;
    }

    /// <summary>
    /// Same bounds rule with a 24-byte step.
    /// </summary>
    internal unsafe static std.ni* bue(std.ni* pThis, int _Off)
    {
        if (!Module1.acp((std._Iterator_base_aux*)pThis))
        {
            Module1._invalid_parameter_noinfo();
        }
        if ((uint)(*(int*)((nint)pThis + 4) + _Off * 24) > (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 16) || (uint)(*(int*)((nint)pThis + 4) + _Off * 24) < (uint)*(int*)((nint)Module1.afr((std._Iterator_base_aux*)pThis) + 12))
        {
            Module1._invalid_parameter_noinfo();
        }
        *(int*)((nint)pThis + 4) = *(int*)((nint)pThis + 4) + _Off * 24;
        return pThis;
    }

    internal unsafe static FoX.Care2.EdgeItem* buj(std.EdgeItemVector* pThis, FoX.Care2.EdgeItem* _First, FoX.Care2.EdgeItem* _Last, FoX.Care2.EdgeItem* _Ptr)
    {
        return Module1.bvh(_First, _Last, _Ptr, (std.NativeCopyBlockC*)((nint)pThis + 8));
    }

    internal unsafe static std.ev* bum(std.ev* result, std.QueryVectorBase* source)
    {
        return result;
    }

    internal unsafe static FoX.eDatabaseFieldType* bup(std.nm* pThis, FoX.eDatabaseFieldType* _First, FoX.eDatabaseFieldType* _Last, FoX.eDatabaseFieldType* _Ptr)
    {
        return Module1.bvm(_First, _Last, _Ptr, (std.nx*)((nint)pThis + 8));
    }

    internal unsafe static std.QueryVector* bus(std.nn* pThis, std.QueryVector* _First, std.QueryVector* _Last, std.QueryVector* _Ptr)
    {
        return Module1.bvq(_First, _Last, _Ptr, (std.oa*)((nint)pThis + 8));
    }

    internal unsafe static std.QueryEntry* buv(std.QueryVector* pThis, std.gp _First, std.gp _Last, std.QueryEntry* _Ptr)
    {
        return Module1.bvw(_First, _Last, _Ptr, (std.QueryVectorBase*)((nint)pThis + 8));
    }

    internal unsafe static FoX.eDatabaseFieldType* bva(FoX.eDatabaseFieldType** _It)
    {
        std._Unchanged_checked_iterator_base_type_tag unchanged_checked_iterator_base_type_tag = default(std._Unchanged_checked_iterator_base_type_tag);

        return Module1.bva(_It, unchanged_checked_iterator_base_type_tag);
    }

    internal unsafe static std.random_access_iterator_tag* bvb(std.random_access_iterator_tag* result, FoX.eDatabaseFieldType** _First, FoX.eDatabaseFieldType** _Last)
    {
        return result;
    }

    internal unsafe static std._Nonscalar_ptr_iterator_tag bvc(FoX.eDatabaseFieldType** _First, FoX.eDatabaseFieldType** _Last)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal unsafe static std._Nonscalar_ptr_iterator_tag bvf(std.QueryVector** _First, std.QueryVector** _Last)
    {
        return default(std._Nonscalar_ptr_iterator_tag);
    }

    internal unsafe static std._Undefined_move_tag bvj(FoX.Care2.EdgeItem** _First)
    {
        return default(std._Undefined_move_tag);
    }

    internal unsafe static std._Scalar_ptr_iterator_tag bvl(ulong** _First, ulong** _Last)
    {
        return default(std._Scalar_ptr_iterator_tag);
    }

    /// <summary>
    /// The elements are plain 8-byte scalars, so destroying a range has nothing to do.
    /// </summary>
    internal unsafe static void bun(ulong* _First, ulong* _Last, std.nu* _Al, std._Scalar_ptr_iterator_tag _Scalar_ptr_iterator_tag)
    {
    }

    /// <summary>
    /// Each 4-byte field-type slot is handed to bvy; the memory is not freed here.
    /// </summary>
    internal unsafe static void buo(FoX.eDatabaseFieldType* _First, FoX.eDatabaseFieldType* _Last, std.nx* _Al, std._Nonscalar_ptr_iterator_tag _Nonscalar_ptr_iterator_tag)
    {
        while (_First != _Last)
        {
            Module1.bvy(_Al, _First);
            _First = (FoX.eDatabaseFieldType*)((nint)_First + 4);
        }
    }

    /// <summary>
    /// Fills [_First, _Last) with *_Val. An empty range writes nothing.
    /// </summary>
    internal unsafe static void bvn(FoX.eDatabaseFieldType* _First, FoX.eDatabaseFieldType* _Last, FoX.eDatabaseFieldType* _Val)
    {
        while (_First != _Last)
        {
            *(int*)_First = *(int*)_Val;
            _First = (FoX.eDatabaseFieldType*)((nint)_First + 4);
        }
    }

    internal unsafe static std._Undefined_move_tag bvo(FoX.eDatabaseFieldType** _First)
    {
        return default(std._Undefined_move_tag);
    }

    internal unsafe static std.QueryVector* bvr(std.QueryVector** _It)
    {
        std._Unchanged_checked_iterator_base_type_tag unchanged_checked_iterator_base_type_tag = default(std._Unchanged_checked_iterator_base_type_tag);

        return Module1.bvr(_It, unchanged_checked_iterator_base_type_tag);
    }
}
