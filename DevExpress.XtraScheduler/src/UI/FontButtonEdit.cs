/*
 * A button editor that opens a font dialog when its button is clicked, keeps the chosen font,
 * shows it as text like "11 pt. Arial", and raises SelectedFontChanged whenever a different font
 * is assigned.
 */
namespace DevExpress.XtraScheduler.UI {
	using System;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Drawing;
	using DevExpress.XtraEditors;
	using DevExpress.XtraEditors.Controls;
	using DevExpress.XtraEditors.Repository;
	#region FontButtonEdit
	[ToolboxItem(false)]
	internal class FontButtonEdit: DevExpress.XtraEditors.ButtonEdit {
		Font selectedFont;
		public FontButtonEdit() {
			SubscribeEvents();
		}
		#region SelectedFontChanged
		public event EventHandler SelectedFontChanged;
		void RaiseSelectedFontChangedEvent() {
			if (SelectedFontChanged != null) {
				SelectedFontChanged(this, new EventArgs());
			}
		}
		#endregion
		public Font SelectedFont {
			get { return selectedFont; }
			set {
				// Assigning the same Font instance returns early, so the text is not rewritten and
				// no event is raised.
				if (selectedFont == value)
					return;
				selectedFont = value;
				UpdateSelectedFont();
				RaiseSelectedFontChangedEvent();
			}
		}
		void SubscribeEvents() {
			ButtonClick += new ButtonPressedEventHandler(btnClick);
		}
		void UnsubscribeEvents() {
			ButtonClick -= new ButtonPressedEventHandler(btnClick);
		}
		void UpdateSelectedFont() {
			// Adding 0.5 before the int cast rounds to the nearest point, so 10.5 pt becomes 11
			// and 10.4 pt becomes 10.
			int pointSize = (int)(SelectedFont.SizeInPoints + 0.5);
			this.Text = String.Format("{0} pt. {1}", pointSize, SelectedFont.Name);
		}
		void btnClick(object sender, ButtonPressedEventArgs e) {
			FontDialog dlg = new FontDialog();
			dlg.Font = SelectedFont;
			DialogResult result = dlg.ShowDialog();
			// Only Cancel is treated as no choice; any other result goes through the SelectedFont
			// setter, which refreshes the text and raises the event.
			if (result == DialogResult.Cancel) {
				dlg.Dispose();
				return;
			}
			SelectedFont = dlg.Font;
			dlg.Dispose();
		}
	}
	#endregion
}
