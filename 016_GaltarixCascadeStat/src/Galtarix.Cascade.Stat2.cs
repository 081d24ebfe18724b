#pragma warning disable 1591

namespace Galtarix.Cascade.Stat {
    
    
    /// <summary>
    /// ICscProjectWarning
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("E80389CB-657E-46AF-9FCD-4CC1C409C4FD")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscProjectWarning {
        
        /// <summary>
        /// Read-only text of a warning. Late-bound IDispatch callers reach it through DispId 1, so
        /// that number has to match the identifier the component publishes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        string Header {
            // With ComImport, InternalCall means the runtime forwards the call to the COM object,
            // and the BSTR that comes back is turned into a managed string.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// Second read-only string of a warning, fetched the same way as Header but under DispId 2.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        string Hints {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// Third string of a warning, under DispId 3. Like Header and Hints it has only a getter,
        /// so a warning cannot be edited through this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        string Message {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// Category of the warning as a CscProjectWarningType. Because it is an enum it needs no
        /// MarshalAs and crosses the boundary as its underlying integer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        CscProjectWarningType Type {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            get;
        }
    }
    
    /// <summary>
    /// ICscRepresentation
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("5073710B-4552-45C2-9C40-4C8B819405B1")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscRepresentation {
        
        /// <summary>
        /// Type name of a representation. It is a string of the same kind that the collection's
        /// ItemByType indexer and Remove take as their key. Unlike the warning strings it has a
        /// setter, so a caller can assign it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        string RepType {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            // The setter marshals the managed string into a BSTR that is passed in only, so
            // nothing is copied back into the caller's string.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
    }
    
    /// <summary>
    /// ICscRepresentations
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("F2C04F92-DE32-4407-A6CD-775ED5636C2D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscRepresentations {
        
        /// <summary>
        /// Looks up a representation by its RepType string. IndexerName gives the accessor the name
        /// get_ItemByType, while C# callers still write reps["name"]. DispId 0 makes it the default
        /// member for late-bound callers.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("ItemByType")]
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        ICscRepresentation this[[System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string RepTypeName] {
            // The returned pointer is marshalled as an interface and wrapped in a runtime callable
            // wrapper typed as ICscRepresentation.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(0)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }
        
        /// <summary>
        /// Number of entries, usable as the bound when walking the collection with get_ItemByIndex.
        /// The interface does not state whether positions start at zero or one.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        int Count {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            get;
        }
        
        /// <summary>
        /// Adds a representation by passing the object itself. The indexer and Remove, by contrast,
        /// take a RepType string rather than an object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Append([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscRepresentation pRepresentation);
        
        /// <summary>
        /// Removes an entry by type name, not by object or position. DispId 2 is not used between
        /// Count and Append, so the identifiers here are not contiguous and must not be renumbered
        /// to close the gap.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Remove([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string RepTypeName);
        
        /// <summary>
        /// Positional access is written as a get_ method because C# gives every indexer of a type
        /// the same name. A second indexer taking an int would therefore also be called ItemByType
        /// and could not be named ItemByIndex.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscRepresentation get_ItemByIndex(int Index);
        
        /// <summary>
        /// Empties the collection in one call, where the alternative would be one Remove per type
        /// name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Clear();
    }
    
    /// <summary>
    /// ICscResult
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("1287E1C9-FDB6-4A2D-AE63-050811D7D6F3")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscResult : ICscRepresentation {
        
        /// <summary>
        /// Redeclares the base RepType with new. A derived COM interface does not pick up its
        /// base's vtable slots from the managed base interface, so the base members are repeated
        /// first, in the same order, which keeps the members below at the slot positions the
        /// component expects.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        new string RepType {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            // The setter mirrors the base setter exactly: same DispId and same in-only BSTR
            // parameter.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Confidence for one class, keyed by ClassID. IndexerName makes its accessor
        /// get_Confidence. It differs from get_BestConfidence, which takes a positional Index
        /// instead of a class id.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Confidence")]
        [System.Runtime.InteropServices.DispIdAttribute(101)]
        float this[int ClassID] {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(101)]
            get;
        }
        
        /// <summary>
        /// Read-only count of confidences held by the result, under DispId 102.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(102)]
        int NumberOfConfidences {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(102)]
            get;
        }
        
        /// <summary>
        /// Getter half of an indexed property that C# cannot declare as a named property. Both
        /// halves carry DispId 103, so an IDispatch caller sees them as a single member.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(103)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        float get_BestConfidence(int Index);
        
        /// <summary>
        /// Setter half: writes a confidence at position Index. The float is passed in only.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(103)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void set_BestConfidence(int Index, [System.Runtime.InteropServices.In()] float pConfidence);
        
        /// <summary>
        /// Class id at a position. It takes an Index parameter like get_BestConfidence and
        /// get_BestResultType, not a ClassID.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(104)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int get_BestClassId(int Index);
        
        /// <summary>
        /// Passes a class count in and returns nothing. It has its own DispId, 105, separate from
        /// InitializeAsPageResult.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(105)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Initialize([System.Runtime.InteropServices.In()] int ClassCount);
        
        /// <summary>
        /// Result type recorded for one class id, returned as a CscResultType.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(106)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        CscResultType get_ResultType([System.Runtime.InteropServices.In()] int ClassID);
        
        /// <summary>
        /// The only member here that takes both a confidence and a result type for a ClassID in one
        /// call. The Confidence indexer and get_ResultType each read one of those by ClassID.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(107)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetResultItem([System.Runtime.InteropServices.In()] int ClassID, [System.Runtime.InteropServices.In()] float Confidence, [System.Runtime.InteropServices.In()] CscResultType ResultType);
        
        /// <summary>
        /// Read-only count under DispId 108, separate from NumberOfConfidences. get_FinalClassId is
        /// the indexed member beside it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(108)]
        int FinalClassCount {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(108)]
            get;
        }
        
        /// <summary>
        /// Class id at a position, read through the FinalClassCount side of the result rather than
        /// the Best side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(109)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int get_FinalClassId([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// Result type at a position, taking the same kind of Index as get_BestConfidence and
        /// get_BestClassId.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(110)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        CscResultType get_BestResultType([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// Reads a confidence for a pair of keys: a class id and a CscResultType named PageType. So
        /// the same enum that types results also selects a page kind here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(111)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        float GetPageLevelConfidence([System.Runtime.InteropServices.In()] int ClassID, [System.Runtime.InteropServices.In()] CscResultType PageType);
        
        /// <summary>
        /// Write counterpart of GetPageLevelConfidence, taking the same two keys plus the value. As
        /// plain methods rather than a get_/set_ pair, the two use separate DispIds, 111 and 112.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(112)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetPageLevelConfidence([System.Runtime.InteropServices.In()] int ClassID, [System.Runtime.InteropServices.In()] CscResultType PageType, [System.Runtime.InteropServices.In()] float Confidence);
        
        /// <summary>
        /// Takes no arguments and has DispId 113. Early-bound calls go through vtable slots in
        /// declaration order, so inserting a member anywhere above this line shifts every later
        /// slot.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(113)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void InitializeAsPageResult();
    }
    
    /// <summary>
    /// ICscSQLCell
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("3FF07273-6DF6-45FF-B877-6B7482D10EC2")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Reflection.DefaultMemberAttribute("ColumnName")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscSQLCell {
        
        /// <summary>
        /// Column name of a cell. It is DispId 0 and is named by DefaultMember, so a late-bound
        /// reference to a cell with no member name reads the column name rather than Value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        string ColumnName {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(0)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// Cell content, always typed as a string whatever the column holds. It has only a getter,
        /// so results cannot be edited through a cell.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        string Value {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
    }
    
    /// <summary>
    /// ICscSQLCells
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("51537C98-36E4-4604-83E3-0A1D9D4D143D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Reflection.DefaultMemberAttribute("ItemByName")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscSQLCells {
        
        /// <summary>
        /// Cell lookup by column name and the default member of the collection. ICscSQLRow also
        /// offers a by-name lookup through CellByName.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLCell ItemByName([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Cell at a position, with Count as the bound.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLCell ItemByIndex([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// Number of cells, under DispId 2 here, while ItemByName and ItemByIndex take 0 and 1.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        int Count {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            get;
        }
    }
    
    /// <summary>
    /// ICscSQLDataTable
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("8F160451-46B7-4A05-B173-8CC122AE62A8")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscSQLDataTable {
        
        /// <summary>
        /// Connection string of the table. This, TableName and ConnectionType are the only settable
        /// members of the interface, and each takes its value in only.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        string ConnectionString {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Name of the table. It is read and written as a BSTR like ConnectionString.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        string TableName {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Kind of connection as a CscSQLCNType enum, with both get and set under DispId 3.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        CscSQLCNType ConnectionType {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            get;
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// Returns a field by name. FieldByName and FieldByIndex are the members in this namespace
        /// that return ICscSQLTableField, the type every field-taking method of ICscSQLQuery
        /// expects.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLTableField FieldByName([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Field at a position, bounded by FieldCount.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLTableField FieldByIndex([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// Declared as a method rather than a property, unlike Count on the other collections, so
        /// callers must write FieldCount() with parentheses.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int FieldCount();

        /// <summary>
        /// Start of the query path: returns an ICscSQLQuery, whose SQLDataTable property leads back
        /// to a data table.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLQuery CreateQuery();
        
        /// <summary>
        /// A second read-only connection string under DispId 8, carrying its own TypeLibFunc flags.
        /// It has no setter, so assignments go through ConnectionString.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        string ConnectionString1 {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(1088)))]
            [System.Runtime.InteropServices.DispIdAttribute(8)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
    }
    
    /// <summary>
    /// ICscSQLQuery
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("DFA5BD3E-AF50-43B1-B1EB-49E3C35BB949")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Reflection.DefaultMemberAttribute("AddSelectField")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscSQLQuery {
        
        /// <summary>
        /// Adds a field to the select list. DispId 0 makes this the default member, matching the
        /// DefaultMember attribute on the interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddSelectField([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscSQLTableField pSQLTableField);
        
        /// <summary>
        /// Takes a record count on its own, with no field attached.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddSelectTop([System.Runtime.InteropServices.In()] int NrRecords);
        
        /// <summary>
        /// Takes both a record count and a field in one call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddSelectTopField([System.Runtime.InteropServices.In()] int NrRecords, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscSQLTableField pSQLTableField);
        
        /// <summary>
        /// Query text, readable only. The only members that pass query parts in are the Add methods
        /// and SetCustomWhere.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        string Query {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// Data table the query refers to, returned as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        ICscSQLDataTable SQLDataTable {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }
        
        /// <summary>
        /// Adds a condition built from a field, a CscOperatorType and an operand. The operand is a
        /// BSTR, so numeric or date operands are also given as text.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddWhereField([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscSQLTableField pSQLTableField, [System.Runtime.InteropServices.In()] CscOperatorType pVal, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Operand);
        
        /// <summary>
        /// Takes a field in the same way AddSelectField does but under its own DispId, 6.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddSelectCountField([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscSQLTableField pSQLTableField);
        
        /// <summary>
        /// Same field-only signature again, under DispId 7.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddSelectDistinctField([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscSQLTableField pSQLTableField);
        
        /// <summary>
        /// Takes free-form condition text as a single string, unlike AddWhereField, which takes a
        /// field, an operator and an operand.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetCustomWhere([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CustomWhere);
        
        /// <summary>
        /// Runs the query and returns an ICscSQLRecordset, the next step toward rows and cells.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLRecordset ExecuteQuery();
    }
    
    /// <summary>
    /// ICscSQLRecordset
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("7CB43E15-1CD7-47D4-9689-2C58023ECFFC")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Reflection.DefaultMemberAttribute("Rows")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscSQLRecordset {
        
        /// <summary>
        /// Rows collection and default member of the recordset, through both DispId 0 and
        /// DefaultMember, so late-bound code that indexes a recordset reaches its rows.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        ICscSQLRows Rows {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(0)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Read-only record count. ICscSQLRows.Count is a separate read-only count on the rows
        /// collection.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        int RecordCount {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            get;
        }
        
        /// <summary>
        /// Returns the row at a position directly, without going through Rows.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLRow RowByIndex([System.Runtime.InteropServices.In()] int Index);
    }
    
    /// <summary>
    /// ICscSQLRow
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("73EB55EA-4B45-46CB-B394-8D3AB9F2F521")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Reflection.DefaultMemberAttribute("Cells")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscSQLRow {
        
        /// <summary>
        /// Cells collection and the row's default member, through both DispId 0 and DefaultMember.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        ICscSQLCells Cells {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(0)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Number of cells in the row, read directly rather than through Cells.Count.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        int CellCount {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            get;
        }
        
        /// <summary>
        /// Cell by column name, reached from the row without going through Cells.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLCell CellByName([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Cell at a position, bounded by CellCount.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLCell CellByIndex([System.Runtime.InteropServices.In()] int Index);
    }
    
    /// <summary>
    /// ICscSQLRows
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("B6C29CFF-22E4-485B-A991-1F7CA41E97E6")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Reflection.DefaultMemberAttribute("ItemByIndex")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscSQLRows {

        /// <summary>
        /// Row at a position and the collection's default member, so late-bound code indexing Rows
        /// calls this.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        ICscSQLRow ItemByIndex([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// Number of rows, read-only, under DispId 1.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        int Count {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            get;
        }
    }
    
    /// <summary>
    /// ICscSQLTableField
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("120E4FCE-FFB3-48FD-B2FE-5074077C8774")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscSQLTableField {
        
        /// <summary>
        /// Name of a field as a read-only BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        string FieldName {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// Field type as a CscSQLFieldType enum, also read-only.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        CscSQLFieldType FieldType {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            get;
        }
    }
    
    /// <summary>
    /// ICscScriptVariable
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("FB5A2E79-ECEE-49EB-B681-67E24E5FE970")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Reflection.DefaultMemberAttribute("Value")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscScriptVariable {
        
        /// <summary>
        /// Value of the variable. It is DispId 0 and named by DefaultMember, so late-bound code
        /// that assigns the variable itself sets this Value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        string Value {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(0)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
            // Takes the new value as an in-only BSTR.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(0)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Key has only a getter, so the name a variable is stored under cannot change through this
        /// interface, while its Value can.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        string Key {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
    }
}
#pragma warning restore 1591
