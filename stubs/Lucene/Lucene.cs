// Stands in for the product's vendored Lucene.Net 2.x (namespace Evvovo.FenmeNo.BRL.Lucene.Net) as
// BRL.FullTxtSearch FullTxtSearchCommFunc calls it: an index in a folder written through IndexWriter and searched
// through IndexSearcher and MultiFieldQueryParser. The work is handed on to the Lucene.Net 4.8 package.
using System;
using System.IO;
using L = global::Lucene.Net;
using LAnalysis = global::Lucene.Net.Analysis;
using LDocuments = global::Lucene.Net.Documents;
using LIndex = global::Lucene.Net.Index;
using LSearch = global::Lucene.Net.Search;
using LStore = global::Lucene.Net.Store;

namespace Evvovo.FenmeNo.BRL.Lucene.Net
{
    internal static class Version
    {
        public const L.Util.LuceneVersion Current = L.Util.LuceneVersion.LUCENE_48;

        /// <summary>The index folder as 2.x took it: a path, relative to the current folder.</summary>
        public static LStore.Directory Open(string path)
        {
            return LStore.FSDirectory.Open(new DirectoryInfo(path));
        }
    }
}

namespace Evvovo.FenmeNo.BRL.Lucene.Net.Analysis
{
    public abstract class Analyzer
    {
        internal readonly LAnalysis.Analyzer Inner;
        internal Analyzer(LAnalysis.Analyzer inner) { Inner = inner; }
    }
}

namespace Evvovo.FenmeNo.BRL.Lucene.Net.Analysis.Standard
{
    /// <summary>Words of Latin text; Chinese, Japanese and Korean text one character a token (Unicode word breaks).</summary>
    public class StandardAnalyzer : Analyzer
    {
        public StandardAnalyzer() : base(new LAnalysis.Standard.StandardAnalyzer(Version.Current)) { }
    }
}

namespace Evvovo.FenmeNo.BRL.Lucene.Net.Documents
{
    public class Field
    {
        // The kinds of field that BRL.FullTxtSearch makes: kept whole, and split into words for search
        // (ANALYZED) or found only by the whole value (NOT_ANALYZED).
        public enum Store { YES }
        public enum Index { ANALYZED, NOT_ANALYZED }

        internal readonly LDocuments.Field Inner;

        public Field(string name, string value, Store store, Index index)
        {
            if (index == Index.NOT_ANALYZED)
                Inner = new LDocuments.StringField(name, value, LDocuments.Field.Store.YES);
            else
                Inner = new LDocuments.TextField(name, value, LDocuments.Field.Store.YES);
        }
    }

    public class Document
    {
        internal readonly LDocuments.Document Inner;

        public Document() : this(new LDocuments.Document()) { }
        internal Document(LDocuments.Document inner) { Inner = inner; }

        public void Add(Field field) { Inner.Add(field.Inner); }

        /// <summary>The stored value of the field, or null when the document has none.</summary>
        public string Get(string name) { return Inner.Get(name); }
    }
}

namespace Evvovo.FenmeNo.BRL.Lucene.Net.Index
{
    public class Term
    {
        internal readonly LIndex.Term Inner;
        public Term(string field, string text) { Inner = new LIndex.Term(field, text); }
    }

    public static class IndexReader
    {
        public static bool IndexExists(string directory)
        {
            using (LStore.Directory dir = Version.Open(directory))
                return LIndex.DirectoryReader.IndexExists(dir);
        }
    }

    public class IndexWriter
    {
        private readonly LStore.Directory dir;
        private readonly LIndex.IndexWriter writer;

        /// <summary>create: start a new, empty index; else open the one there (an error when there is none).</summary>
        public IndexWriter(string path, Analysis.Analyzer analyzer, bool create)
        {
            dir = Version.Open(path);
            LIndex.IndexWriterConfig config = new LIndex.IndexWriterConfig(Version.Current, analyzer.Inner);
            config.OpenMode = create ? LIndex.OpenMode.CREATE : LIndex.OpenMode.APPEND;
            try { writer = new LIndex.IndexWriter(dir, config); }
            catch { dir.Dispose(); throw; }
        }

        public void AddDocument(Documents.Document doc) { writer.AddDocument(doc.Inner); }
        public void DeleteDocuments(Term term) { writer.DeleteDocuments(term.Inner); }
        public void Optimize() { writer.ForceMerge(1); }

        public void Close()
        {
            writer.Dispose();
            dir.Dispose();
        }
    }
}

namespace Evvovo.FenmeNo.BRL.Lucene.Net.Search
{
    public class Query
    {
        internal readonly LSearch.Query Inner;
        internal Query(LSearch.Query inner) { Inner = inner; }
    }

    /// <summary>Every document that matched, best first.</summary>
    public class Hits
    {
        private readonly LSearch.IndexSearcher searcher;
        private readonly LSearch.ScoreDoc[] docs;

        internal Hits(LSearch.IndexSearcher searcher, LSearch.ScoreDoc[] docs)
        {
            this.searcher = searcher;
            this.docs = docs;
        }

        public int Length() { return docs.Length; }
        public Documents.Document Doc(int n) { return new Documents.Document(searcher.Doc(docs[n].Doc)); }
    }

    public class IndexSearcher
    {
        private readonly LStore.Directory dir;
        private readonly LIndex.DirectoryReader reader;
        private readonly LSearch.IndexSearcher searcher;

        /// <summary>readOnly is kept for the 2.x signature: a 4.8 reader never writes.</summary>
        public IndexSearcher(string path, bool readOnly)
        {
            dir = Version.Open(path);
            try { reader = LIndex.DirectoryReader.Open(dir); }
            catch { dir.Dispose(); throw; }
            searcher = new LSearch.IndexSearcher(reader);
        }

        public Hits Search(Query query)
        {
            LSearch.TopDocs top = searcher.Search(query.Inner, Math.Max(1, reader.MaxDoc));
            return new Hits(searcher, top.ScoreDocs);
        }

        public void Close()
        {
            reader.Dispose();
            dir.Dispose();
        }
    }
}

namespace Evvovo.FenmeNo.BRL.Lucene.Net.QueryParsers
{
    /// <summary>Each term of the text is looked for in every one of the fields.</summary>
    public class MultiFieldQueryParser
    {
        private readonly L.QueryParsers.Classic.MultiFieldQueryParser parser;

        public MultiFieldQueryParser(string[] fields, Analysis.Analyzer analyzer)
        {
            parser = new L.QueryParsers.Classic.MultiFieldQueryParser(Version.Current, fields, analyzer.Inner);
            // As 2.x did: a word that the analyzer splits (a run of Chinese characters) is looked for as a phrase.
            parser.AutoGeneratePhraseQueries = true;
        }

        public Search.Query Parse(string query) { return new Search.Query(parser.Parse(query)); }
    }
}
