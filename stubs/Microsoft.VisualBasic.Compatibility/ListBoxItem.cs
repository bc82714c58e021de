// Stands in for Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem (a list item with VB6 ItemData).
namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public class ListBoxItem
    {
        public string ItemString;
        public int ItemData;

        public ListBoxItem(string ItemString) : this(ItemString, 0) { }

        public ListBoxItem(string ItemString, int ItemData)
        {
            this.ItemString = ItemString;
            this.ItemData = ItemData;
        }

        public override string ToString() { return ItemString; }
    }
}
