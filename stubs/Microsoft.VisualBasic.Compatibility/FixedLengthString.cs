// Stands in for Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString (VB6 "String * n").
namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public class FixedLengthString
    {
        protected string m_strValue;
        protected int m_nMaxChars;

        /// <summary>A string of MaxChars characters, null characters until a value is set (as VB6).</summary>
        public FixedLengthString(int MaxChars)
        {
            m_nMaxChars = MaxChars;
            m_strValue = new string('\0', MaxChars);
        }

        public FixedLengthString(int MaxChars, string InitialValue) : this(MaxChars)
        {
            Value = InitialValue;
        }

        /// <summary>A value set is cut to the length, or padded with blanks to it.</summary>
        public string Value
        {
            get { return m_strValue; }
            set
            {
                string v = value ?? "";
                m_strValue = v.Length >= m_nMaxChars ? v.Substring(0, m_nMaxChars) : v.PadRight(m_nMaxChars);
            }
        }

        public override string ToString() { return m_strValue; }
    }
}
