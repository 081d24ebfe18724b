// The interop types that this slice's classes name but that are not in it: the error matrix
// interfaces, the project and document node interfaces it takes, the outgoing event interface,
// its _Event interface and the handler delegates, each with only the members that the classes
// here declare.
namespace Galtarix.Cascade.Stat {
	
	public interface ICscProject {
	}
	
	public interface ICscDocNode {
	}
	
	public interface ICscErrorMatrix {
		
		void Display(ICscProject pProject, ICscDocNode pRootNode);
		
		void Clear();
		
		int GetDocumentCount(int Row, int Column);
		
		void FilterDocNodes(int DefClassID, int ClsClassId, out ICscDocNode[] ppDocNodes);
	}
	
	public interface CscErrorMatrix : ICscErrorMatrix {
	}
	
	public interface _ICscErrorMatrixEvents {
		
		void BoxClicked(int a, int b, int c, int d);
		
		void BoxDblClicked(int a, int b, int c, int d);
		
		void MouseOverBox(int a, int b, int c, int d);
		
		void MouseOutOfBox();
	}
	
	public interface _ICscErrorMatrixEvents_Event {
	}
	
	public delegate void _ICscErrorMatrixEvents_BoxClickedEventHandler(int a, int b, int c, int d);
	
	public delegate void _ICscErrorMatrixEvents_BoxDblClickedEventHandler(int a, int b, int c, int d);
	
	public delegate void _ICscErrorMatrixEvents_MouseOverBoxEventHandler(int a, int b, int c, int d);
	
	public delegate void _ICscErrorMatrixEvents_MouseOutOfBoxEventHandler();
}
