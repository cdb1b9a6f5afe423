// Stand-in for the DevExpress core library: the types the tree list stand-in needs from it
// (the editor validation event), written from the callers in this project.
using System;

namespace DevExpress.XtraEditors.Controls {
	/// <summary>The value an in-place editor is about to post; a handler may change it or mark it invalid.</summary>
	public class BaseContainerValidateEditorEventArgs : EventArgs {
		public BaseContainerValidateEditorEventArgs(object value) { Value = value; Valid = true; ErrorText = ""; }
		public object Value { get; set; }
		public bool Valid { get; set; }
		public string ErrorText { get; set; }
	}
	public delegate void BaseContainerValidateEditorEventHandler(object sender, BaseContainerValidateEditorEventArgs e);
}
