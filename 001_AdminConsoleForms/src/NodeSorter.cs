using System.Collections;
using System.Windows.Forms;

namespace AdminConsole.Forms
{
    public class NodeSorter : IComparer
    {
        //implementation of the IComparer interface; compares the lengths
        //  of the node texts, then the texts themselves
        public int Compare(object x, object y)
        {
            TreeNode tx = x as TreeNode;
            TreeNode ty = y as TreeNode;
            // Shorter texts sort first, so "ab" precedes "aaa". Equal lengths compare ordinally,
            // so "B" precedes "a".
            if (tx.Text.Length != ty.Text.Length)
                return tx.Text.Length - ty.Text.Length;
            else return string.CompareOrdinal(tx.Text, ty.Text);
        }
    }
}
