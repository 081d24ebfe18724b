// Stand-in for the maker's document engine (Galtarix.Cascade.Project): the members that the Project Builder's
// main window calls to add classes and locators to a project.

namespace Galtarix.Cascade.Project
{
    public partial class CscProject
    {
        /// <summary>Adds a class below Parent (a base class when Parent is null), with the next free class id.</summary>
        public CscClass AddClass(string Name, CscClass Parent)
        {
            if (FindClass(Name) != null) throw new System.ArgumentException("Class exists: " + Name);
            var c = new CscClass { Project = this, ClassID = MaxClassId + 1, Name = Name, ParentClass = Parent };
            (Parent ?? RootClass).SubClasses.L.Add(c);
            return c;
        }
    }

    public partial class CscLocatorDefs
    {
        public CscLocatorDef Add(string Name)
        {
            var l = new CscLocatorDef { Name = Name };
            L.Add(l);
            return l;
        }
    }
}
