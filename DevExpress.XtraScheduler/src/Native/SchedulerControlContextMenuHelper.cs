/*
 * Builds the scheduler control's popup menus: default, ruler, appointment, status and label
 * submenus, view switching and drag-and-drop. Every item gets a localized caption and is wired to
 * handlers on the control, usually an execute handler plus an update handler, and check items
 * carry their object in Tag. Menus are assembled from shared pieces, so the ruler and default
 * menus both start with the new appointment items and include the view switch submenu. Icons are
 * loaded once into an image list owned by the helper and freed by Dispose, after which menus that
 * use icons cannot be built.
 */
using System;
using System.Text;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using DevExpress.XtraScheduler;
using DevExpress.XtraScheduler.Localization;
using DevExpress.Utils.Menu;
using DevExpress.Utils.Controls;
using System.Reflection;

namespace DevExpress.XtraScheduler.Native {
	#region SchedulerControlContextMenuHelper
	public class SchedulerControlContextMenuHelper : IDisposable {
		SchedulerControl control;
		/// <summary>
		/// Created at field initialization so it already exists when the constructor calls
		/// LoadMenuImages.
		/// </summary>
		ImageList icons = new ImageList();
		public SchedulerControlContextMenuHelper(SchedulerControl control) {
			this.control = control;
			// LoadMenuImages is virtual, so an override runs here, before a derived class's
			// constructor body.
			LoadMenuImages();
		}
		public SchedulerControl Control { get { return control; } }
		public void Dispose() {
			// Setting icons to null makes a second Dispose do nothing. Menu builders that read
			// icons.Images afterwards throw NullReferenceException.
			if (icons != null) {
				icons.Dispose();
				icons = null;
			}
		}
		/// <summary>
		/// The order of the Add calls fixes each icon's index, and that index must match the
		/// SchedulerIcons constants used to pick images: Appointment 0, RecurringAppointment 1,
		/// GoToDate 2, Reminder 3. Magenta pixels become transparent.
		/// </summary>
		protected virtual void LoadMenuImages() {
			icons.ColorDepth = ColorDepth.Depth24Bit;
			icons.ImageSize = new Size(16, 16);
			icons.TransparentColor = Color.Magenta;
			icons.Images.Add(ImageHelper.CreateIconFromResources(SchedulerIconNames.Appointment, Assembly.GetExecutingAssembly()));
			icons.Images.Add(ImageHelper.CreateIconFromResources(SchedulerIconNames.RecurringAppointment, Assembly.GetExecutingAssembly()));
			icons.Images.Add(ImageHelper.CreateIconFromResources(SchedulerIconNames.GoToDate, Assembly.GetExecutingAssembly()));
			icons.Images.Add(ImageHelper.CreateIconFromResources(SchedulerIconNames.Reminder, Assembly.GetExecutingAssembly()));
		}
		public virtual SchedulerPopupMenu CreateSwitchViewSubMenu() {
			// Returns null when the control has no views; AddSwitchViewSubMenu then adds nothing.
			if (Control.Views.Count <= 0)
				return null;
			SchedulerPopupMenu menu = new SchedulerPopupMenu();
			menu.Id = SchedulerMenuItemId.SwitchViewMenu;
			menu.Caption = SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_SwitchViewMenu);
			int count = Control.Views.Count;
			for (int i = 0; i < count; i++) {
				SchedulerViewBase view = Control.Views[i];
				SchedulerMenuCheckItem item = PopupMenuHelper.AddMenuCheckItem(menu, view.MenuItemId, view.MenuCaption, new EventHandler(Control.OnSwitchToView), new EventHandler(Control.OnUpdateSwitchToView));
				// All view items share one handler pair, so the view object in Tag is what tells
				// them apart.
				item.Tag = view;
			}
			return menu;
		}
		public virtual void AddSwitchViewSubMenu(SchedulerPopupMenu owner) {
			SchedulerPopupMenu menu = CreateSwitchViewSubMenu();
			if (menu != null) {
				// Starts a new group so the submenu is set apart from the items before it.
				menu.BeginGroup = true;
				owner.Items.Add(menu);
			}
		}
		public virtual SchedulerPopupMenu CreateRulerContextMenu() {
			SchedulerPopupMenu menu = new SchedulerPopupMenu();
			menu.Id = SchedulerMenuItemId.RulerMenu;
			AppendNewAptsItems(menu);
			AddSwitchViewSubMenu(menu);
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.CustomizeTimeRuler,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_CustomizeTimeRuler), new EventHandler(Control.OnCustomizeTimeRuler), true);
			// Time scale items appear only when the active view is a DayView; each item's Tag
			// holds its slot's Value.
			DayView dayView = Control.ActiveView as DayView;
			if (dayView != null) {
				TimeSlotCollection timeSlots = dayView.TimeSlots;
				int count = timeSlots.Count;
				for (int i = 0; i < count; i++) {
					SchedulerMenuCheckItem item = PopupMenuHelper.AddMenuCheckItem(menu,
						timeSlots[i].MenuCaption, new EventHandler(Control.OnChangeTimeScale), new EventHandler(Control.OnUpdateChangeTimeScale));
					item.Tag = timeSlots[i].Value;
					// Only the first slot item starts a group, and only when there are two or more
					// slots. Three slots give a group break before item 0; one slot gives none.
					item.BeginGroup = i == 0 && count > 1;
				}
			}
			return menu;
		}
		public virtual SchedulerPopupMenu CreateDefaultContextMenu() {
			SchedulerPopupMenu menu = new SchedulerPopupMenu();
			menu.Id = SchedulerMenuItemId.DefaultMenu;
			AppendNewAptsItems(menu);
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.GotoThisDay,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_GotoThisDay), new EventHandler(Control.OnGotoThisDay), new EventHandler(Control.OnUpdateGotoThisDay), true);
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.GotoToday,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_GotoToday), new EventHandler(Control.OnGotoToday));
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.GotoDate,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_GotoDate), new EventHandler(Control.OnGotoDate), icons.Images[SchedulerIcons.GoToDate]);
			AddSwitchViewSubMenu(menu);
			return menu;
		}
		/// <summary>
		/// Adds four creation items. The plain appointment and recurring appointment items take
		/// their images from the icon list by SchedulerIcons index.
		/// </summary>
		public virtual void AppendNewAptsItems(SchedulerPopupMenu menu) {
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.NewAppointment, 
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_NewAppointment), new EventHandler(Control.OnNewAppointment), new EventHandler(Control.OnUpdateNewAppointment), icons.Images[SchedulerIcons.Appointment]);
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.NewAllDayEvent, 
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_NewAllDayEvent), new EventHandler(Control.OnNewAllDayEvent), new EventHandler(Control.OnUpdateNewAllDayEvent));
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.NewRecurringAppointment, 
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_NewRecurringAppointment), new EventHandler(Control.OnNewRecurringAppointment), new EventHandler(Control.OnUpdateNewRecurringAppointment), true, icons.Images[SchedulerIcons.RecurringAppointment]);
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.NewRecurringEvent,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_NewRecurringEvent), new EventHandler(Control.OnNewRecurringEvent), new EventHandler(Control.OnUpdateNewRecurringEvent));
		}
		public virtual SchedulerPopupMenu CreateAppointmentContextMenu() {
			SchedulerPopupMenu menu = new SchedulerPopupMenu();
			menu.Id = SchedulerMenuItemId.AppointmentMenu;
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.OpenAppointment,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_OpenAppointment), new EventHandler(Control.OnAppointmentEdit), new EventHandler(Control.OnUpdateAppointmentEdit));
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.EditSeries,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_EditSeries), new EventHandler(Control.OnEditSeries), new EventHandler(Control.OnUpdateEditSeries), true);
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.RestoreOccurrence,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_RestoreOccurrence), new EventHandler(Control.OnRestoreOccurrence), new EventHandler(Control.OnUpdateRestoreOccurrence), true);
			SchedulerPopupMenu statusMenu = CreateAppointmentStatusSubMenu();
			// The status and label submenus follow the edit items as a separate group.
			statusMenu.BeginGroup = true;
			menu.Items.Add(statusMenu);
			menu.Items.Add(CreateAppointmentLabelSubMenu());
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.DeleteAppointment,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_DeleteAppointment), new EventHandler(Control.OnAppointmentDelete), new EventHandler(Control.OnUpdateAppointmentDelete), true);
			return menu;
		}
		public virtual SchedulerPopupMenu CreateAppointmentStatusSubMenu() {
			SchedulerPopupMenu menu = new SchedulerPopupMenu();
			menu.Caption = SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_ShowTimeAs);
			menu.Id = SchedulerMenuItemId.StatusSubMenu;
			// Statuses are read from the storage at build time, so menus built earlier keep the
			// old list. Each item gets a new 16 by 16 bitmap made from its status.
			int count = Control.Storage.Appointments.Statuses.Count;
			for (int i = 0; i < count; i++) {
				AppointmentStatus status = Control.Storage.Appointments.Statuses[i];
				SchedulerMenuCheckItem item = PopupMenuHelper.AddMenuCheckItem(menu, 
					status.MenuCaption, new EventHandler(Control.OnChangeStatus), new EventHandler(Control.OnUpdateChangeStatus));
				item.Image = status.CreateBitmap(16, 16);
				item.Tag = status;
			}
			return menu;
		}
		public virtual SchedulerPopupMenu CreateAppointmentLabelSubMenu() {
			SchedulerPopupMenu menu = new SchedulerPopupMenu();
			menu.Id = SchedulerMenuItemId.LabelSubMenu;
			menu.Caption = SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_LabelAs);
			int count = Control.Storage.Appointments.Labels.Count;
			for (int i = 0; i < count; i++) {
				AppointmentLabel label = Control.Storage.Appointments.Labels[i];
				SchedulerMenuCheckItem item = PopupMenuHelper.AddMenuCheckItem(menu, 
					label.MenuCaption, new EventHandler(Control.OnChangeAppointmentLabel), new EventHandler(Control.OnUpdateChangeAppointmentLabel));
				item.Image = label.CreateBitmap(16, 16);
				item.Tag = label;
				// Puts a group break before the second label, setting the first label apart from
				// the rest. With four labels, only item 1 begins a group.
				item.BeginGroup = i == 1 && count > 1;
			}
			return menu;
		}
		public virtual SchedulerPopupMenu CreateAppointmentDragPopupMenu() {
			SchedulerPopupMenu menu = new SchedulerPopupMenu();
			menu.Id = SchedulerMenuItemId.AppointmentDragMenu;
			// Move is added without an update handler, while Copy has one.
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.AppointmentDragMove,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_AppointmentMove), new EventHandler(Control.OnAppointmentMove));
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.AppointmentDragCopy,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_AppointmentCopy), new EventHandler(Control.OnAppointmentCopy), new EventHandler(Control.OnUpdateAppointmentCopy));
			PopupMenuHelper.AddMenuItem(menu, SchedulerMenuItemId.AppointmentDragCancel,
				SchedulerLocalizer.GetString(SchedulerStringId.MenuCmd_AppointmentCancel), new EventHandler(Control.OnAppointmentCancel), true);
			return menu;
		}
	}
	#endregion
}
