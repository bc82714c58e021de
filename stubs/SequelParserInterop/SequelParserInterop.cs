// Stands in for SequelParserInterop.dll, the SQL parse-tree library (ParserTree) used by 003's ClsFormatSQL.
// No parser engine or grammar is rebuilt: the tree holds the text it is given and stays empty after
// Parse, with no errors. Every node, search and symbol answer is 0 ("none"), labels and values are "".
using System;

namespace SequelParserInterop
{
    public class ParserTree
    {
        private string input = "";

        public void SetInputString(string text) { input = text ?? ""; }
        public void SetStartSymbol(int symbolID) { } // with no grammar there is no symbol to start from

        /// <summary>Builds no tree: nothing is parsed.</summary>
        public bool Parse() { return false; }

        /// <summary>No grammar is loaded, so no symbol is known.</summary>
        public int GetSymbolID(string name) { return 0; }

        /// <summary>Part of the text given; 0-based, cut to the text's bounds.</summary>
        public string GetInputBuffer(int pos, int length)
        {
            if (pos < 0) pos = 0;
            if (pos >= input.Length || length <= 0) return "";
            return input.Substring(pos, Math.Min(length, input.Length - pos));
        }

        public int GetInputLength() { return input.Length; }
        public int GetNumNodes() { return 0; }
        public int GetNumErrors() { return 0; }
        public object GetErrorDetail(int index, string detail) { return null; }
        public int GetNumChildren(int node) { return 0; }
        public int GetChild(int node, int index = 0) { return 0; }
        public int GetParent(int node) { return 0; }
        public int GetNextSibling(int node) { return 0; }
        public int GetPrevSibling(int node) { return 0; }
        public string GetLabel(int node) { return ""; }
        public string GetValue(int node) { return ""; }
        public int GetValuePos(int node) { return 0; }
        public int GetValueSize(int node) { return 0; }
        public int Find(string path, int node) { return 0; }
        public int StartSearch(string path, int node = 0) { return 0; }
        public int FindNext(int search) { return 0; }
        public void EndSearch(int search) { }
    }
}
