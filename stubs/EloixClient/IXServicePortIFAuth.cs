// Stand-in for the ELO index server's service interface. Every entry (Sord: folder or document)
// is one XML file in the store folder's "sords" subfolder, named by its id; document versions
// are files in "docs"; keyword lists are XML files beside them, notes stay with their entry.
// Ids count up from 2 (1 is the repository root). Masks are named by number or by name; the
// file masks.txt keeps one "id;name" line for each mask the store has met, followed by
// ";key" for each index line of the mask that has a key (the repository's mask definition).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Serialization;

namespace EloixClient.IndexServer
{
    public class IXServicePortIFAuth
    {
        // Index lines a new entry gets, one for each line of a mask.
        internal const int MaskLines = 80;
        private readonly string root;
        private readonly string user;

        internal IXServicePortIFAuth(string root, string user)
        {
            this.root = root;
            this.user = user ?? "";
            Directory.CreateDirectory(Path.Combine(root, "sords"));
            Directory.CreateDirectory(Path.Combine(root, "docs"));
        }

        private string SordFile(int id) => Path.Combine(root, "sords", id + ".xml");

        private static T Load<T>(string file) where T : class
        {
            if (!File.Exists(file)) return null;
            using (var s = File.OpenRead(file)) return (T)new XmlSerializer(typeof(T)).Deserialize(s);
        }

        private static void Save<T>(string file, T value)
        {
            using (var s = File.Create(file)) new XmlSerializer(typeof(T)).Serialize(s, value);
        }

        // The number of a mask given by number or name; a new name gets the next number.
        private int MaskId(string maskIdOrName)
        {
            string key = (maskIdOrName ?? "").Trim();
            var masks = Masks();
            int id;
            if (int.TryParse(key, out id))
            {
                if (!masks.ContainsKey(id)) File.AppendAllText(Path.Combine(root, "masks.txt"), id + ";" + key + Environment.NewLine);
                return id;
            }
            foreach (var m in masks) if (string.Equals(m.Value, key, StringComparison.OrdinalIgnoreCase)) return m.Key;
            id = Math.Max(100, masks.Keys.DefaultIfEmpty(0).Max() + 1);
            File.AppendAllText(Path.Combine(root, "masks.txt"), id + ";" + key + Environment.NewLine);
            return id;
        }

        private Dictionary<int, string> Masks()
        {
            var masks = new Dictionary<int, string>();
            string file = Path.Combine(root, "masks.txt");
            if (File.Exists(file))
                foreach (string line in File.ReadAllLines(file))
                {
                    string[] parts = line.Split(';');
                    int id;
                    if (parts.Length >= 2 && int.TryParse(parts[0], out id)) masks[id] = parts[1];
                }
            return masks;
        }

        // The key of a mask's index line; empty where masks.txt names none.
        private string LineKey(int mask, int line)
        {
            string file = Path.Combine(root, "masks.txt");
            string[] parts = (File.Exists(file) ? File.ReadAllLines(file) : new string[0]).Select(l => l.Split(';')).FirstOrDefault(p => p[0] == mask.ToString());
            return parts != null && parts.Length > line + 2 ? parts[line + 2] : "";
        }

        private IEnumerable<Sord> All() =>
            Directory.GetFiles(Path.Combine(root, "sords"), "*.xml").Select(Load<Sord>).Where(s => s != null).OrderBy(s => s.id);

        private int NextId()
        {
            var ids = Directory.GetFiles(Path.Combine(root, "sords"), "*.xml").Select(f => { int i; return int.TryParse(Path.GetFileNameWithoutExtension(f), out i) ? i : 0; });
            return Math.Max(1, ids.DefaultIfEmpty(0).Max()) + 1;
        }

        // An id is the number itself, or "#" and the number; a name is looked up among the entries.
        private Sord Find(string objId)
        {
            string key = (objId ?? "").Trim().TrimStart('#');
            int id;
            Sord sord = int.TryParse(key, out id) ? Load<Sord>(SordFile(id)) : All().FirstOrDefault(s => s.guid == key || s.name == key);
            if (sord == null) throw new InvalidOperationException("ELO: Eintrag nicht gefunden: " + objId);
            return sord;
        }

        private Sord NewSord(string parentId, string maskId)
        {
            var sord = new Sord { parentId = parentId ?? "1", mask = MaskId(maskId), guid = Guid.NewGuid().ToString("B").ToUpperInvariant(), ownerName = user };
            sord.objKeys = Enumerable.Range(0, MaskLines).Select(i => new ObjKey { id = i, name = LineKey(sord.mask, i), data = new string[0] }).ToArray();
            sord.IDateIso = DateTime.Now.ToString("yyyyMMddHHmmss");
            return sord;
        }

        public EditInfo createSord(string parentId, string maskId, EditInfoZ editInfoZ) => new EditInfo { sord = NewSord(parentId, maskId) };

        public EditInfo createDoc(string parentId, string maskId, string docTemplate, EditInfoZ editInfoZ) =>
            new EditInfo { sord = NewSord(parentId, maskId), document = new Document() };

        // The root entry "1" always exists; its edit info names the masks the entries use.
        public EditInfo checkoutSord(string objId, EditInfoZ editInfoZ, LockZ lockZ)
        {
            if ((objId ?? "").Trim() != "1") return new EditInfo { sord = Find(objId) };
            var masks = Masks().Select(m => new MaskName { id = m.Key, name = m.Value });
            return new EditInfo { sord = new Sord { id = 1, name = "Archiv" }, maskNames = masks.ToArray() };
        }

        public EditInfo checkoutDoc(string objId, string docId, EditInfoZ editInfoZ, LockZ lockZ)
        {
            Sord sord = Find(objId);
            return new EditInfo { sord = sord, document = sord.document ?? new Document { objId = sord.id.ToString(), docs = new DocVersion[0] } };
        }

        // Stores the entry; a new one (id 0) gets the next free id. Returns the id.
        public int checkinSord(Sord sord, SordZ sordZ, LockZ lockZ)
        {
            if (sord.id <= 0) sord.id = NextId();
            Save(SordFile(sord.id), sord);
            return sord.id;
        }

        // Gives every version without a file an upload address in the store.
        public Document checkinDocBegin(Document document)
        {
            foreach (DocVersion v in document.docs ?? new DocVersion[0])
                if (string.IsNullOrEmpty(v.url))
                    v.url = Path.Combine(root, "docs", Guid.NewGuid().ToString("N") + (string.IsNullOrEmpty(v.ext) ? "" : "." + v.ext));
            return document;
        }

        // Stores the entry with the uploaded versions, the newest first. Without a Sord the
        // document's own entry gets the new versions.
        public Document checkinDocEnd(Sord sord, SordZ sordZ, Document document, LockZ lockZ)
        {
            if (sord == null) sord = Find(document.objId);
            var versions = new List<DocVersion>(document.docs ?? new DocVersion[0]);
            if (sord.document != null && sord.document.docs != null)
                versions.AddRange(sord.document.docs.Where(old => versions.All(v => v.url != old.url)));
            for (int i = 0; i < versions.Count; i++) versions[i].id = versions.Count - i;
            sord.document = new Document { docs = versions.ToArray() };
            sord.id = checkinSord(sord, sordZ, lockZ);
            sord.document.objId = sord.id.ToString();
            Save(SordFile(sord.id), sord);
            return sord.document;
        }

        // Finds entries below a parent and/or by mask, name and index values ("*" ends a prefix).
        public FindResult findFirstSords(FindInfo findInfo, int max, SordZ sordZ)
        {
            IEnumerable<Sord> hits = All();
            if (findInfo.findChildren != null)
                hits = hits.Where(s => s.parentId == findInfo.findChildren.parentId);
            FindByIndex byIndex = findInfo.findByIndex;
            if (byIndex != null)
            {
                if (!string.IsNullOrEmpty(byIndex.maskId))
                {
                    int mask = MaskId(byIndex.maskId);
                    hits = hits.Where(s => s.mask == mask);
                }
                if (!string.IsNullOrEmpty(byIndex.name)) hits = hits.Where(s => Like(s.name, byIndex.name));
                foreach (ObjKey key in byIndex.objKeys ?? new ObjKey[0])
                {
                    if (key == null || key.data == null || key.data.Length == 0) continue;
                    hits = hits.Where(s => s.objKeys.Any(k => (k.id == key.id || (!string.IsNullOrEmpty(key.name) && k.name == key.name))
                                                             && k.data != null && k.data.Any(d => key.data.Any(p => Like(d, p)))));
                }
            }
            return new FindResult { sords = hits.Take(max).ToArray() };
        }

        private static bool Like(string value, string pattern)
        {
            value = value ?? "";
            return pattern.EndsWith("*") ? value.StartsWith(pattern.TrimEnd('*'), StringComparison.OrdinalIgnoreCase)
                                         : string.Equals(value, pattern, StringComparison.OrdinalIgnoreCase);
        }

        // Keyword lists: one XML file per list id.
        public Keyword[] checkoutKeywords(string[] ids, KeywordZ keywordZ, int max, LockZ lockZ) =>
            ids.Select(id => Load<Keyword>(Path.Combine(root, "keywords-" + id + ".xml")) ?? new Keyword { id = id, children = new Keyword[0] }).ToArray();

        public void checkinKeywords(Keyword[] keywords, LockZ lockZ)
        {
            foreach (Keyword k in keywords) Save(Path.Combine(root, "keywords-" + k.id + ".xml"), k);
        }

        public Note createNote(string objId) => new Note { objId = objId, ownerName = user, noteText = new NoteText() };

        public Note createNote2(string objId, int type, string templateId) =>
            new Note { objId = objId, type = type, ownerName = user, noteText = new NoteText { text = templateId ?? "" } };

        public Note[] checkinNotes(string objId, Note[] notes, NoteZ noteZ, LockZ lockZ)
        {
            Sord sord = Find(objId);
            var all = new List<Note>(sord.notes ?? new Note[0]);
            all.AddRange(notes);
            sord.notes = all.ToArray();
            Save(SordFile(sord.id), sord);
            return notes;
        }

        // Moves (or, with an old parent of "-1", adds) the entry below a new parent.
        public bool refSord(string oldParentId, string newParentId, string objId, int manSortIdx)
        {
            Sord sord = Find(objId);
            sord.parentId = newParentId;
            Save(SordFile(sord.id), sord);
            return true;
        }

        public void linkSords(string fromId, string[] toIds, LinkSordZ linkSordZ)
        {
            Sord sord = Find(fromId);
            sord.links = (sord.links ?? new string[0]).Concat(toIds).Distinct().ToArray();
            Save(SordFile(sord.id), sord);
        }

        // Workflows run on the server: the stand-in records the start as a note on the entry.
        public int startWorkFlow(string templateName, string flowName, string objId)
        {
            Note note = createNote2(objId, 0, "Workflow " + templateName + ": " + flowName);
            checkinNotes(objId, new[] { note }, NoteC.mbAll, LockC.NO);
            return 1;
        }

        public DocMask checkoutDocMask(string maskId, DocMaskZ docMaskZ, LockZ lockZ)
        {
            int id = MaskId(maskId);
            return new DocMask { id = id, name = Masks()[id], lines = Enumerable.Range(0, MaskLines).Select(i => new DocMaskLine { id = i, name = LineKey(id, i) }).ToArray() };
        }
    }
}
