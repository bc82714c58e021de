// Stands in for PGMRX120Lib, the COM SQL parser (Pgmr/PgmrClass) used by 003's clsFormatSequel.
// No parser engine or grammar is rebuilt: the parser holds the text it is
// given, and its tree stays empty after Parse, with no errors. Every node, search and symbol answer
// is 0 ("none"), labels and values are "".
using System;
using System.IO;

namespace PGMRX120Lib
{
    public interface Pgmr
    {
        bool SetGrammar(string grammarFile);
        void SetInputString(string text);
        void SetStartSymbol(int symbolID);
        bool Parse();
        int GetSymbolID(string name);
        string GetInputBuffer(int pos, int length);
        int GetInputLength();
        int GetNumNodes();
        int GetNumErrors();
        object GetErrorDetail(int index, string detail);
        int GetNumChildren(int node);
        int GetChild(int node, int index);
        int GetParent(int node);
        int GetNextSibling(int node);
        int GetPrevSibling(int node);
        string GetLabel(int node);
        string GetValue(int node);
        int GetValuePos(int node);
        int GetValueSize(int node);
        int Find(string path, int node);
        int StartSearch(string path, int node);
        int FindNext(int search);
    }

    public class PgmrClass : Pgmr
    {
        private string input = "";

        /// <summary>Reads no grammar; true when the file is there.</summary>
        public bool SetGrammar(string grammarFile) { return File.Exists(grammarFile); }

        public void SetInputString(string text) { input = text ?? ""; }
        public void SetStartSymbol(int symbolID) { } // with no grammar there is no symbol to start from

        /// <summary>Builds no tree: nothing is parsed.</summary>
        public bool Parse() { return false; }

        /// <summary>No grammar is read, so no symbol is known.</summary>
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
        public int GetChild(int node, int index) { return 0; }
        public int GetParent(int node) { return 0; }
        public int GetNextSibling(int node) { return 0; }
        public int GetPrevSibling(int node) { return 0; }
        public string GetLabel(int node) { return ""; }
        public string GetValue(int node) { return ""; }
        public int GetValuePos(int node) { return 0; }
        public int GetValueSize(int node) { return 0; }
        public int Find(string path, int node) { return 0; }
        public int StartSearch(string path, int node) { return 0; }
        public int FindNext(int search) { return 0; }
    }
}
