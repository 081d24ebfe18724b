// Stand-in for the capture host's batch queue (ACDB): the batches of the capture server are the stand-in's batch files in
// <ServerPath>\Batches, <Batch ID Name BatchClassName Queue State>. A batch waits in the queue of one module (Queue, the
// module's unique id) while its State is Ready. Its documents are <Documents><Document FormTypeName> with their pages
// <Page ImageFile/> (a path under the server path) and <IndexFields><IndexField Name Value/>. A processed batch goes on to
// the next module of its batch class's list Modules (";" between the ids), or is Completed when none is left.
using System;
using System.IO;
using System.Linq;
using System.Xml;
using DBLiteOpt;
using Microsoft.Win32;

namespace ACDB
{
    public partial class Batch
    {
        public int ID { get { int id; int.TryParse(document.DocumentElement.GetAttribute("ID"), out id); return id; } }

        public string Name => document.DocumentElement.GetAttribute("Name");

        /// <summary>The batch with its documents.</summary>
        public ACDataElement ExtractRuntimeACDataElement(int flags) { return new ACDataElement(document.DocumentElement); }

        internal bool IsReadyFor(string moduleId)
        {
            return document.DocumentElement.GetAttribute("Queue") == moduleId && document.DocumentElement.GetAttribute("State") == "Ready";
        }

        internal void SetState(string state)
        {
            document.DocumentElement.SetAttribute("State", state);
            Save();
        }

        /// <summary>A processed batch goes to the next module of its batch class; otherwise it stays in its queue with State Error and the note.</summary>
        public void Close(bool processed, string note)
        {
            var root = document.DocumentElement;
            if (!processed)
            {
                root.SetAttribute("Note", note);
                SetState("Error");
                return;
            }
            var modules = root.SelectNodes("Setup/BatchClasses/BatchClass").Cast<XmlElement>().Where(c => c.GetAttribute("Name") == BatchClassName)
                .Select(c => c.GetAttribute("Modules").Split(';').ToList()).FirstOrDefault();
            int next = modules == null ? 0 : modules.IndexOf(root.GetAttribute("Queue")) + 1;
            bool last = modules == null || next >= modules.Count;
            root.SetAttribute("Queue", last ? "" : modules[next]);
            root.RemoveAttribute("Note");
            SetState(last ? "Completed" : "Ready");
        }
    }

    public partial class Login2
    {
        /// <summary>Opens the batch asked for, or with 0 the one of lowest ID, among the Ready batches of the module's queue,
        /// and marks it InProgress; null when there is none.</summary>
        public Batch OpenBatch(int batchId, string moduleId)
        {
            if (UserName == null) throw new InvalidOperationException("Not logged in.");
            string folder;
            using (var key = Registry.LocalMachine.OpenSubKey(CaptureKey))
                folder = Path.Combine((string)key.GetValue("ServerPath"), "Batches");
            if (!Directory.Exists(folder)) return null;
            var batch = Directory.GetFiles(folder, "*.xml").Select(f => new Batch(f))
                .Where(b => b.IsReadyFor(moduleId) && (batchId == 0 || b.ID == batchId)).OrderBy(b => b.ID).FirstOrDefault();
            if (batch != null) batch.SetState("InProgress");
            return batch;
        }
    }
}
