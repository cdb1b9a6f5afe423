// Stand-in for TXTextControl: the text control ChangeHistory loads its version history into,
// built on RichTextBox.
using System.IO;
using System.Windows.Forms;

namespace TXTextControl
{
    public enum StreamType { RichTextFormat }

    /// <summary>Options for Load; the caller passes a default one.</summary>
    public class LoadSettings
    {
    }

    public class TextControl : RichTextBox
    {
        /// <summary>Replaces the content with the document read from the stream.</summary>
        public void Load(Stream stream, StreamType streamType, LoadSettings settings)
        {
            LoadFile(stream, RichTextBoxStreamType.RichText);
        }
    }
}
