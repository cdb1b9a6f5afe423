// Stand-in for TXTextControl: the text control ChangeHistory loads its version history into,
// built on RichTextBox.
using System.IO;
using System.Text.RegularExpressions;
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

        /// <summary>
        /// The document as RTF. Mono's RichTextBox reads the closing \par of the RTF it writes as one
        /// more paragraph, so each load and save would add a line feed: that \par is dropped on loading.
        /// </summary>
        public new string Rtf
        {
            get { return base.Rtf; }
            set { base.Rtf = Regex.Replace(value, @"\\par\s*}\s*$", "}"); }
        }
    }
}
