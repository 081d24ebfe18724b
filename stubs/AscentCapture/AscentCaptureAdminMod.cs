// Stand-in for the capture host's administration API (AscentCaptureAdminMod): the document and folder classes of a setup, read
// from the same data elements as the batch. A class lists its fields as <IndexFieldDefinitions><IndexFieldDefinition Name TableName/>;
// a field with a TableName is a column of that table. Collections are 1-based.
using System.Collections.Generic;
using DBLiteOpt;

namespace AscentCaptureAdminMod
{
    public class DocumentClass
    {
        private readonly ACDataElement element;

        public DocumentClass(ACDataElement documentClassElement) { element = documentClassElement; }

        public string Name => element["Name"];

        /// <summary>All index fields, table columns included.</summary>
        public IndexFields IndexFields => new IndexFields(element, null);

        /// <summary>One table per TableName, in the order of its first column.</summary>
        public TableDefinitions TableDefinitions => new TableDefinitions(element);
    }

    public class FolderClass
    {
        private readonly ACDataElement element;

        public FolderClass(ACDataElement folderClassElement) { element = folderClassElement; }

        public string Name => element["Name"];

        public IndexFields IndexFields => new IndexFields(element, null);
    }

    public class IndexField
    {
        internal IndexField(ACDataElement element) { Name = element["Name"]; }

        public string Name { get; }
    }

    public class IndexFields
    {
        private readonly List<IndexField> items = new List<IndexField>();

        /// <summary>The class's index fields, or only the columns of one table when tableName is given.</summary>
        internal IndexFields(ACDataElement owner, string tableName)
        {
            foreach (var definition in Definitions(owner))
                if (tableName == null || definition["TableName"] == tableName) items.Add(new IndexField(definition));
        }

        internal static List<ACDataElement> Definitions(ACDataElement owner)
        {
            var result = new List<ACDataElement>();
            var definitions = owner.FindChildElementByName("IndexFieldDefinitions")?.FindChildElementsByName("IndexFieldDefinition");
            for (int i = 1; i <= (definitions?.Count ?? 0); i++) result.Add(definitions[i]);
            return result;
        }

        public int Count => items.Count;

        public IndexField this[int index] => items[index - 1];
    }

    public class TableDefinition
    {
        internal TableDefinition(ACDataElement owner, string name)
        {
            Name = name;
            IndexFields = new IndexFields(owner, name);
        }

        public string Name { get; }

        public IndexFields IndexFields { get; }
    }

    public class TableDefinitions
    {
        private readonly List<TableDefinition> items = new List<TableDefinition>();

        internal TableDefinitions(ACDataElement owner)
        {
            var names = new List<string>();
            foreach (var definition in IndexFields.Definitions(owner))
                if (definition["TableName"].Length > 0 && !names.Contains(definition["TableName"])) names.Add(definition["TableName"]);
            foreach (var name in names) items.Add(new TableDefinition(owner, name));
        }

        public int Count => items.Count;

        public TableDefinition this[int index] => items[index - 1];
    }
}
