/*
 * Provides in-place editing of an appointment's subject with a single borderless multiline TextBox
 * that is parented to the SchedulerControl and hidden until needed. Activate copies the view
 * info's bounds, colors, font and subject into the box and shows it. Enter, losing focus,
 * Deactivate or Dispose write the text back, while Escape rolls back. The edited
 * AppointmentViewInfo stays in editViewInfo from Activate until HideEditor clears it. An
 * appointment the storage reports as new is added to the storage only on commit.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using DevExpress.XtraScheduler.Drawing;

namespace DevExpress.XtraScheduler.Native {
    public class SchedulerEditController : IDisposable {
        TextBox editor;
        AppointmentViewInfo editViewInfo;
        SchedulerControl control;
        public SchedulerEditController(SchedulerControl parent) {
            this.editor = new TextBox();
            this.editor.Parent = parent;
            this.control = parent;
            this.editor.BorderStyle = BorderStyle.None;
            this.editor.Multiline = true;
            this.editor.HideSelection = false;
            this.editor.Visible = false;
        }
        /// <summary>
        /// Editor visibility is the only editing flag, so HideEditor's first step ends the edit
        /// state before any focus change it causes.
        /// </summary>
        public bool IsEditing { get { return editor.Visible; } } 
        #region IDisposable Members
        /// <summary>
        /// Commits a pending edit before the TextBox is released, so disposing mid-edit keeps the
        /// typed subject.
        /// </summary>
        public void Dispose() {
            if (IsEditing)
                CommitChanges();
            editor.Dispose();
        }
        #endregion
        public void Activate(AppointmentViewInfo vi) {
            // Activating again on the same view info is ignored, so the current text and selection
            // are kept.
            if (vi == null || object.Equals(this.editViewInfo, vi))
                return;
            this.editor.Bounds = vi.InplaceEditorRect;
            this.editor.BackColor = vi.BackColor;
            this.editor.Font = vi.Appearance.Font;
            this.editor.ForeColor = vi.Appearance.ForeColor;
            this.editor.Text = vi.Appointment.Subject;
            this.editViewInfo = vi;
            ShowEditor();
        }
        public void Deactivate() {
            if (IsEditing)
                CommitChanges();
        }
        /// <summary>
        /// Takes the appointment first because HideEditor clears editViewInfo. A new appointment
        /// gets its modified list cleared and is added to the storage; an existing one only
        /// receives the new subject.
        /// </summary>
        void CommitChanges() {
            Appointment apt = this.editViewInfo.Appointment;
            apt.Subject = editor.Text;
            HideEditor();
            if (control.Storage.Appointments.IsNewAppointment(apt)) {
                this.control.ActiveView.ViewInfo.ModifiedAppointments.Clear();
                this.control.Storage.Appointments.Add(apt);
            }
        }
        /// <summary>
        /// The edited text is never written back. For a new appointment the modified and selected
        /// lists are cleared and the layout is rebuilt, and the appointment is not added to the
        /// storage.
        /// </summary>
        protected internal void RollbackChanges() {
            Appointment apt = this.editViewInfo.Appointment;
            HideEditor();
            if (control.Storage.Appointments.IsNewAppointment(apt)) {
                this.control.ActiveView.ViewInfo.ModifiedAppointments.Clear();
                this.control.ActiveView.ViewInfo.SelectedAppointments.Clear();
                this.control.ActiveView.LayoutChanged();
            }
        }
        void ShowEditor() {
            this.editor.Visible = true;
            // Handlers are attached only while the box is shown and are removed in HideEditor, so
            // key and focus events reach this class only during an edit.
            this.editor.KeyDown += new KeyEventHandler(OnEditorKeyDown);
            this.editor.LostFocus += new EventHandler(OnEditorLostFocus);
            this.editor.Focus();
            // For a new appointment the caret goes after the existing text; for an existing one
            // the whole subject is selected, so typing replaces it.
            if (control.Storage.Appointments.IsNewAppointment(this.editViewInfo.Appointment)) {
                this.editor.SelectionLength = 0;
                this.editor.SelectionStart = editor.Text.Length;
            }
            else
                this.editor.SelectAll();

        }
        void HideEditor() {
            // Hidden before the handlers detach and before focus moves to the parent; IsEditing is
            // already false at that point, so a LostFocus raised here makes Deactivate do nothing.
            this.editor.Visible = false;
            // Removing a freshly created delegate works because delegates with the same target and
            // method compare equal.
            this.editor.KeyDown -= new KeyEventHandler(OnEditorKeyDown);
            this.editor.LostFocus -= new EventHandler(OnEditorLostFocus);
            this.editor.Parent.Focus();
            this.editViewInfo = null;
        }
        void OnEditorKeyDown(object sender, KeyEventArgs e) {
            switch (e.KeyCode) {
                case Keys.Enter:
                    CommitChanges();
                    break;
                case Keys.Escape:
                    RollbackChanges();
                    break;

            }
        }
        /// <summary>
        /// Moving focus away commits the edit rather than discarding it.
        /// </summary>
        void OnEditorLostFocus(object sender, EventArgs e) {
            Deactivate();
        }

    }
}
