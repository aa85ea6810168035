/*
 * Holds the saved state of one tree node (its expanded and selected flags), keyed by a node
 * identifier that only the constructor sets.
 */
namespace Talratra.Settings.Forms
{
    public class TreeNodeSetting
    {
        public TreeNodeSetting(string nodeKey, bool expanded, bool selected)
        {
            NodeKey = nodeKey;
            Expanded = expanded;
            Selected = selected;
        }

        public string NodeKey { get; private set; } // my node as unique identifier

        public bool Expanded { get; set; }
        public bool Selected { get; set; }
    }
}
