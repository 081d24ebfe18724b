/*
 * Receives document notifications through the _ICscXDocumentEvents interface and passes each one
 * to a matching public delegate field. Every interface method checks its own field and, when it is
 * set, calls it with the arguments it was given, in the same order. When the field is null, the
 * notification is ignored. All fields start null from the internal constructor and are assigned
 * from outside the class, so which events reach handlers depends only on which fields have been
 * filled.
 */
using System.Runtime.InteropServices;
namespace Galtarix.Cascade.XDoc
{
    /// <summary>
    /// ClassInterfaceType.None stops the runtime from generating a class interface, so COM callers
    /// see the object only through the interfaces it implements. FHidden marks the type as hidden
    /// in type libraries.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _ICscXDocumentEvents_SinkHelper : _ICscXDocumentEvents
    {
        /// <summary>
        /// Each delegate field serves exactly one interface method with the matching event name.
        /// Assigning null disconnects that event, and combining delegates lets several handlers
        /// receive one notification.
        /// </summary>
        public _ICscXDocumentEvents_FieldTextChangedEventHandler m_FieldTextChangedDelegate;

        public _ICscXDocumentEvents_FieldStateChangedEventHandler m_FieldStateChangedDelegate;

        public _ICscXDocumentEvents_TableCellTextChangedEventHandler m_TableCellTextChangedDelegate;

        public _ICscXDocumentEvents_TableCellStateChangedEventHandler m_TableCellStateChangedDelegate;

        public _ICscXDocumentEvents_TableRowAddedEventHandler m_TableRowAddedDelegate;

        public _ICscXDocumentEvents_TableRowDeletedEventHandler m_TableRowDeletedDelegate;

        public _ICscXDocumentEvents_TableRowsClearedEventHandler m_TableRowsClearedDelegate;

        public _ICscXDocumentEvents_DocumentStateChangedEventHandler m_DocumentStateChangedDelegate;

        public _ICscXDocumentEvents_DocumentSavedEventHandler m_DocumentSavedDelegate;

        public _ICscXDocumentEvents_PageStructureChangedEventHandler m_PageStructureChangedDelegate;

        public _ICscXDocumentEvents_TableRowMovedEventHandler m_TableRowMovedDelegate;

        public _ICscXDocumentEvents_TableRowsSwappedEventHandler m_TableRowsSwappedDelegate;

        public _ICscXDocumentEvents_DocumentNextValidationInstanceChangedEventHandler m_DocumentNextValidationInstanceChangedDelegate;

        public _ICscXDocumentEvents_FieldVerifiedChangedEventHandler m_FieldVerifiedChangedDelegate;

        public _ICscXDocumentEvents_DocumentVerifiedChangedEventHandler m_DocumentVerifiedChangedDelegate;

        public _ICscXDocumentEvents_FieldChangedEventHandler m_FieldChangedDelegate;

        public _ICscXDocumentEvents_TableCellChangedEventHandler m_TableCellChangedDelegate;

        /// <summary>
        /// The constructor sets this to 0, and nothing else in this class reads or writes it. Any
        /// meaning it has comes from the code that holds the sink.
        /// </summary>
        public int m_dwCookie;

        public void FieldTextChanged(int lFieldIndex)
        {
            // The null test lets the sink implement the whole interface while only some events
            // have handlers. An unset field drops the call without error.
            if (this.m_FieldTextChangedDelegate != null)
            {
                // The handler runs on the caller's thread. An exception it throws is not caught
                // here and leaves this method to the caller.
                this.m_FieldTextChangedDelegate(lFieldIndex);
            }
        }

        public void FieldStateChanged(int lFieldIndex)
        {
            if (this.m_FieldStateChangedDelegate != null)
            {
                this.m_FieldStateChangedDelegate(lFieldIndex);
            }
        }

        public void TableCellTextChanged(int lTableIndex, int lRowIndex, int lColumnIndex)
        {
            if (this.m_TableCellTextChangedDelegate != null)
            {
                this.m_TableCellTextChangedDelegate(lTableIndex, lRowIndex, lColumnIndex);
            }
        }

        public void TableCellStateChanged(int lTableIndex, int lRowIndex, int lColumnIndex)
        {
            if (this.m_TableCellStateChangedDelegate != null)
            {
                this.m_TableCellStateChangedDelegate(lTableIndex, lRowIndex, lColumnIndex);
            }
        }

        public void TableRowAdded(int lTableIndex, int lRowIndex)
        {
            if (this.m_TableRowAddedDelegate != null)
            {
                this.m_TableRowAddedDelegate(lTableIndex, lRowIndex);
            }
        }

        public void TableRowDeleted(int lTableIndex, int lRowIndex)
        {
            if (this.m_TableRowDeletedDelegate != null)
            {
                this.m_TableRowDeletedDelegate(lTableIndex, lRowIndex);
            }
        }

        public void TableRowsCleared(int lTableIndex)
        {
            if (this.m_TableRowsClearedDelegate != null)
            {
                this.m_TableRowsClearedDelegate(lTableIndex);
            }
        }

        /// <summary>
        /// The boolean arrives from the caller and goes to the handler unchanged; this class keeps
        /// no copy of the document state.
        /// </summary>
        public void DocumentStateChanged(bool bValid)
        {
            if (this.m_DocumentStateChangedDelegate != null)
            {
                this.m_DocumentStateChangedDelegate(bValid);
            }
        }

        /// <summary>
        /// Parameterless events carry no data, so a handler only learns that the event happened.
        /// </summary>
        public void DocumentSaved()
        {
            if (this.m_DocumentSavedDelegate != null)
            {
                this.m_DocumentSavedDelegate();
            }
        }

        public void PageStructureChanged()
        {
            if (this.m_PageStructureChangedDelegate != null)
            {
                this.m_PageStructureChangedDelegate();
            }
        }

        /// <summary>
        /// The third argument is a table index, not a row index. A handler therefore receives
        /// source table, source row and destination table, with no destination row.
        /// </summary>
        public void TableRowMoved(int lFromTableIndex, int lFromRowIndex, int lToTableIndex)
        {
            if (this.m_TableRowMovedDelegate != null)
            {
                this.m_TableRowMovedDelegate(lFromTableIndex, lFromRowIndex, lToTableIndex);
            }
        }

        /// <summary>
        /// Both row indexes refer to the single table given first, so a swap never spans two tables
        /// in this signature.
        /// </summary>
        public void TableRowsSwapped(int nTableIndex, int nRow1, int nRow2)
        {
            if (this.m_TableRowsSwappedDelegate != null)
            {
                this.m_TableRowsSwappedDelegate(nTableIndex, nRow1, nRow2);
            }
        }

        public void DocumentNextValidationInstanceChanged(int lValidationIndex)
        {
            if (this.m_DocumentNextValidationInstanceChangedDelegate != null)
            {
                this.m_DocumentNextValidationInstanceChangedDelegate(lValidationIndex);
            }
        }

        public void FieldVerifiedChanged(int lFieldIndex)
        {
            if (this.m_FieldVerifiedChangedDelegate != null)
            {
                this.m_FieldVerifiedChangedDelegate(lFieldIndex);
            }
        }

        public void DocumentVerifiedChanged(bool bVerified)
        {
            if (this.m_DocumentVerifiedChangedDelegate != null)
            {
                this.m_DocumentVerifiedChangedDelegate(bVerified);
            }
        }

        /// <summary>
        /// FieldChanged and TableCellChanged have their own fields, separate from the text and
        /// state events. A handler set on one of these is not called for the others.
        /// </summary>
        public void FieldChanged(int lFieldIndex)
        {
            if (this.m_FieldChangedDelegate != null)
            {
                this.m_FieldChangedDelegate(lFieldIndex);
            }
        }

        public void TableCellChanged(int lTableIndex, int lRowIndex, int lColumnIndex)
        {
            if (this.m_TableCellChangedDelegate != null)
            {
                this.m_TableCellChangedDelegate(lTableIndex, lRowIndex, lColumnIndex);
            }
        }

        /// <summary>
        /// Being internal, the constructor lets only code in this assembly create a sink. The null
        /// assignments match the defaults the fields already have, so a new sink forwards nothing
        /// until its fields are set.
        /// </summary>
        internal _ICscXDocumentEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_FieldTextChangedDelegate = null;
            this.m_FieldStateChangedDelegate = null;
            this.m_TableCellTextChangedDelegate = null;
            this.m_TableCellStateChangedDelegate = null;
            this.m_TableRowAddedDelegate = null;
            this.m_TableRowDeletedDelegate = null;
            this.m_TableRowsClearedDelegate = null;
            this.m_DocumentStateChangedDelegate = null;
            this.m_DocumentSavedDelegate = null;
            this.m_PageStructureChangedDelegate = null;
            this.m_TableRowMovedDelegate = null;
            this.m_TableRowsSwappedDelegate = null;
            this.m_DocumentNextValidationInstanceChangedDelegate = null;
            this.m_FieldVerifiedChangedDelegate = null;
            this.m_DocumentVerifiedChangedDelegate = null;
            this.m_FieldChangedDelegate = null;
            this.m_TableCellChangedDelegate = null;
        }
    }
}
