/*
 * Receives folder and document notifications through the _ICscXFolderEvents interface and hands
 * each one to a matching delegate stored in a public field of this object. Whoever creates the
 * helper fills in only the delegate fields it cares about, and an event whose field is still null
 * is dropped without any effect. Every interface method follows the same shape: read its field,
 * and if it is set, invoke it with the arguments unchanged. The integer cookie field sits beside
 * the delegates, but no code in this class uses it beyond zeroing it.
 */
namespace Galtarix.Cascade.XDoc
{
	/// <summary>
	/// FHidden marks the type as hidden in type library information, and ClassInterfaceType.None
	/// stops COM from generating a class interface, so COM callers reach this object only through
	/// the implemented event interface.
	/// </summary>
	[global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	[global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
	public sealed class _ICscXFolderEvents_SinkHelper : _ICscXFolderEvents
	{
		/// <summary>
		/// The object, folder and field identifiers passed to these delegates are plain integers
		/// forwarded as received; the helper never checks or maps them. A field may hold a combined
		/// delegate, in which case invoking it runs every attached handler in order, and an
		/// exception from any handler propagates back out of the interface method.
		/// </summary>
		public _ICscXFolderEvents_DocumentStateChangedEventHandler m_DocumentStateChangedDelegate;

		public _ICscXFolderEvents_FolderStateChangedEventHandler m_FolderStateChangedDelegate;

		public _ICscXFolderEvents_FolderFieldTextChangedEventHandler m_FolderFieldTextChangedDelegate;

		public _ICscXFolderEvents_FolderFieldStateChangedEventHandler m_FolderFieldStateChangedDelegate;

		public _ICscXFolderEvents_DocumentAddedEventHandler m_DocumentAddedDelegate;

		public _ICscXFolderEvents_DocumentRemovedEventHandler m_DocumentRemovedDelegate;

		public _ICscXFolderEvents_DocumentMovedEventHandler m_DocumentMovedDelegate;

		public _ICscXFolderEvents_DocumentPageStructureChangedEventHandler m_DocumentPageStructureChangedDelegate;

		public _ICscXFolderEvents_FolderAddedEventHandler m_FolderAddedDelegate;

		public _ICscXFolderEvents_FolderRemovedEventHandler m_FolderRemovedDelegate;

		public _ICscXFolderEvents_FolderMovedEventHandler m_FolderMovedDelegate;

		public _ICscXFolderEvents_DocumentFieldTextChangedEventHandler m_DocumentFieldTextChangedDelegate;

		public _ICscXFolderEvents_FolderDisplayTextChangedEventHandler m_FolderDisplayTextChangedDelegate;

		public _ICscXFolderEvents_DocumentDisplayTextChangedEventHandler m_DocumentDisplayTextChangedDelegate;

		public _ICscXFolderEvents_DocumentFieldStateChangedEventHandler m_DocumentFieldStateChangedDelegate;

		public _ICscXFolderEvents_DocumentNextValidationInstanceChangedEventHandler m_DocumentNextValidationInstanceChangedDelegate;

		public _ICscXFolderEvents_FolderNextValidationInstanceChangedEventHandler m_FolderNextValidationInstanceChangedDelegate;

		public _ICscXFolderEvents_FolderFieldVerifiedChangedEventHandler m_FolderFieldVerifiedChangedDelegate;

		public _ICscXFolderEvents_DocumentFieldVerifiedChangedEventHandler m_DocumentFieldVerifiedChangedDelegate;

		public _ICscXFolderEvents_DocumentVerifiedChangedEventHandler m_DocumentVerifiedChangedDelegate;

		public _ICscXFolderEvents_FolderVerifiedChangedEventHandler m_FolderVerifiedChangedDelegate;

		public _ICscXFolderEvents_XDocumentCreatedEventHandler m_XDocumentCreatedDelegate;

		public _ICscXFolderEvents_DocumentClassChangedEventHandler m_DocumentClassChangedDelegate;

		public _ICscXFolderEvents_FolderFieldChangedEventHandler m_FolderFieldChangedDelegate;

		public _ICscXFolderEvents_DocumentFieldChangedEventHandler m_DocumentFieldChangedDelegate;

		/// <summary>
		/// Set to zero by the constructor and otherwise left alone here; any meaning it carries
		/// comes from code that writes it after construction.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// The constructor is internal, so only code in this assembly can create the helper, and it
		/// starts with every delegate null, meaning all events are ignored until a field is
		/// assigned.
		/// </summary>
		internal _ICscXFolderEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_DocumentStateChangedDelegate = null;
			m_FolderStateChangedDelegate = null;
			m_FolderFieldTextChangedDelegate = null;
			m_FolderFieldStateChangedDelegate = null;
			m_DocumentAddedDelegate = null;
			m_DocumentRemovedDelegate = null;
			m_DocumentMovedDelegate = null;
			m_DocumentPageStructureChangedDelegate = null;
			m_FolderAddedDelegate = null;
			m_FolderRemovedDelegate = null;
			m_FolderMovedDelegate = null;
			m_DocumentFieldTextChangedDelegate = null;
			m_FolderDisplayTextChangedDelegate = null;
			m_DocumentDisplayTextChangedDelegate = null;
			m_DocumentFieldStateChangedDelegate = null;
			m_DocumentNextValidationInstanceChangedDelegate = null;
			m_FolderNextValidationInstanceChangedDelegate = null;
			m_FolderFieldVerifiedChangedDelegate = null;
			m_DocumentFieldVerifiedChangedDelegate = null;
			m_DocumentVerifiedChangedDelegate = null;
			m_FolderVerifiedChangedDelegate = null;
			m_XDocumentCreatedDelegate = null;
			m_DocumentClassChangedDelegate = null;
			m_FolderFieldChangedDelegate = null;
			m_DocumentFieldChangedDelegate = null;
		}

		/// <summary>
		/// Despite its name, StateFlags is a single bool here and is passed to the handler exactly
		/// as received.
		/// </summary>
		public void DocumentStateChanged(int DocumentObjID, bool StateFlags)
		{
			if (m_DocumentStateChangedDelegate != null)
			{
				m_DocumentStateChangedDelegate(DocumentObjID, StateFlags);
				return;
			}
		}

		public void FolderStateChanged(int FolderObjID, bool StateFlags)
		{
			if (m_FolderStateChangedDelegate != null)
			{
				m_FolderStateChangedDelegate(FolderObjID, StateFlags);
				return;
			}
		}

		public void FolderFieldTextChanged(int aFolderObjId, int aFolderFieldId)
		{
			if (m_FolderFieldTextChangedDelegate != null)
			{
				m_FolderFieldTextChangedDelegate(aFolderObjId, aFolderFieldId);
				return;
			}
		}

		public void FolderFieldStateChanged(int aFolderObjId, int aFolderFieldId)
		{
			if (m_FolderFieldStateChangedDelegate != null)
			{
				m_FolderFieldStateChangedDelegate(aFolderObjId, aFolderFieldId);
				return;
			}
		}

		/// <summary>
		/// aNewIndex is forwarded untouched; this class does not check it against any collection
		/// size.
		/// </summary>
		public void DocumentAdded(int aDocumentObjId, int aNewIndex)
		{
			if (m_DocumentAddedDelegate != null)
			{
				m_DocumentAddedDelegate(aDocumentObjId, aNewIndex);
				return;
			}
		}

		public void DocumentRemoved(int aDocumentObjId, int aOldIndex)
		{
			if (m_DocumentRemovedDelegate != null)
			{
				m_DocumentRemovedDelegate(aDocumentObjId, aOldIndex);
				return;
			}
		}

		/// <summary>
		/// Both the old and new index are forwarded in that order, so a handler that swaps them
		/// would read the move backwards.
		/// </summary>
		public void DocumentMoved(int aDocumentObjId, int aOldIndex, int aNewIndex)
		{
			if (m_DocumentMovedDelegate != null)
			{
				m_DocumentMovedDelegate(aDocumentObjId, aOldIndex, aNewIndex);
				return;
			}
		}

		/// <summary>
		/// Only the document identifier is carried; a handler has to look up the new page structure
		/// itself.
		/// </summary>
		public void DocumentPageStructureChanged(int aDocumentObjId)
		{
			if (m_DocumentPageStructureChangedDelegate != null)
			{
				m_DocumentPageStructureChangedDelegate(aDocumentObjId);
				return;
			}
		}

		public void FolderAdded(int aFolderObjId, int aNewIndex)
		{
			if (m_FolderAddedDelegate != null)
			{
				m_FolderAddedDelegate(aFolderObjId, aNewIndex);
				return;
			}
		}

		public void FolderRemoved(int aFolderObjId, int aOldIndex)
		{
			if (m_FolderRemovedDelegate != null)
			{
				m_FolderRemovedDelegate(aFolderObjId, aOldIndex);
				return;
			}
		}

		/// <summary>
		/// Same three-argument order as DocumentMoved: object id, old index, new index.
		/// </summary>
		public void FolderMoved(int aFolderObjId, int aOldIndex, int aNewIndex)
		{
			if (m_FolderMovedDelegate != null)
			{
				m_FolderMovedDelegate(aFolderObjId, aOldIndex, aNewIndex);
				return;
			}
		}

		public void DocumentFieldTextChanged(int aDocumentObjId, int aDocumentFieldId)
		{
			if (m_DocumentFieldTextChangedDelegate != null)
			{
				m_DocumentFieldTextChangedDelegate(aDocumentObjId, aDocumentFieldId);
				return;
			}
		}

		/// <summary>
		/// Display-text events carry only the object id, not the new text.
		/// </summary>
		public void FolderDisplayTextChanged(int aFolderObjId)
		{
			if (m_FolderDisplayTextChangedDelegate != null)
			{
				m_FolderDisplayTextChangedDelegate(aFolderObjId);
				return;
			}
		}

		public void DocumentDisplayTextChanged(int aDocumentObjId)
		{
			if (m_DocumentDisplayTextChangedDelegate != null)
			{
				m_DocumentDisplayTextChangedDelegate(aDocumentObjId);
				return;
			}
		}

		public void DocumentFieldStateChanged(int aDocumentObjId, int aDocumentFieldId)
		{
			if (m_DocumentFieldStateChangedDelegate != null)
			{
				m_DocumentFieldStateChangedDelegate(aDocumentObjId, aDocumentFieldId);
				return;
			}
		}

		/// <summary>
		/// The second argument is forwarded as a field id, as with the other document field events.
		/// </summary>
		public void DocumentNextValidationInstanceChanged(int aDocumentObjId, int aDocumentFieldId)
		{
			if (m_DocumentNextValidationInstanceChangedDelegate != null)
			{
				m_DocumentNextValidationInstanceChangedDelegate(aDocumentObjId, aDocumentFieldId);
				return;
			}
		}

		public void FolderNextValidationInstanceChanged(int aFolderObjId, int aFolderFieldId)
		{
			if (m_FolderNextValidationInstanceChangedDelegate != null)
			{
				m_FolderNextValidationInstanceChangedDelegate(aFolderObjId, aFolderFieldId);
				return;
			}
		}

		public void FolderFieldVerifiedChanged(int aFolderObjId, int aFolderFieldId)
		{
			if (m_FolderFieldVerifiedChangedDelegate != null)
			{
				m_FolderFieldVerifiedChangedDelegate(aFolderObjId, aFolderFieldId);
				return;
			}
		}

		public void DocumentFieldVerifiedChanged(int aDocumentObjId, int aDocumentFieldId)
		{
			if (m_DocumentFieldVerifiedChangedDelegate != null)
			{
				m_DocumentFieldVerifiedChangedDelegate(aDocumentObjId, aDocumentFieldId);
				return;
			}
		}

		/// <summary>
		/// aIsVerified carries the new verified state directly, so handlers need not query it.
		/// </summary>
		public void DocumentVerifiedChanged(int aDocumentObjId, bool aIsVerified)
		{
			if (m_DocumentVerifiedChangedDelegate != null)
			{
				m_DocumentVerifiedChangedDelegate(aDocumentObjId, aIsVerified);
				return;
			}
		}

		public void FolderVerifiedChanged(int aFolderObjId, bool aIsVerified)
		{
			if (m_FolderVerifiedChangedDelegate != null)
			{
				m_FolderVerifiedChangedDelegate(aFolderObjId, aIsVerified);
				return;
			}
		}

		/// <summary>
		/// bstrXml is passed by reference all the way through, so a handler that assigns a new
		/// string changes the value the caller sees after the call returns; with no handler
		/// attached the string is left exactly as it came in.
		/// </summary>
		public void XDocumentCreated(ref string bstrXml)
		{
			if (m_XDocumentCreatedDelegate != null)
			{
				m_XDocumentCreatedDelegate(ref bstrXml);
				return;
			}
		}

		/// <summary>
		/// Like the display-text events, this passes only the document id and leaves reading the
		/// new class to the handler.
		/// </summary>
		public void DocumentClassChanged(int aDocumentObjId)
		{
			if (m_DocumentClassChangedDelegate != null)
			{
				m_DocumentClassChangedDelegate(aDocumentObjId);
				return;
			}
		}

		/// <summary>
		/// FolderFieldChanged is kept separate from FolderFieldTextChanged and
		/// FolderFieldStateChanged, each with its own delegate field, so a handler attached to one
		/// does not run for the others.
		/// </summary>
		public void FolderFieldChanged(int aFolderObjId, int aFolderFieldId)
		{
			if (m_FolderFieldChangedDelegate != null)
			{
				m_FolderFieldChangedDelegate(aFolderObjId, aFolderFieldId);
				return;
			}
		}

		/// <summary>
		/// Mirrors FolderFieldChanged for document fields; as with every method here, nothing is
		/// returned or recorded when the delegate is null.
		/// </summary>
		public void DocumentFieldChanged(int aDocumentObjId, int aDocumentFieldId)
		{
			if (m_DocumentFieldChangedDelegate != null)
			{
				m_DocumentFieldChangedDelegate(aDocumentObjId, aDocumentFieldId);
				return;
			}
		}
	}
}
