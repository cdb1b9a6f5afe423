/*
 * Holds three groups of scheduler settings, each a set of serializable properties whose defaults
 * are applied by calling Reset from the constructor. The customization group stores
 * per-appointment-type permissions plus multi-select and conflict options, and its setters only
 * store the new value. The view and behavior groups derive from SchedulerNotificationOptions.
 * After a real change they raise OnChanged with the property name and the old and new values so
 * listeners can react. Reset in all three classes assigns fields directly and raises nothing.
 */
#region Using Directives

using DevExpress.Utils.Controls;
using DevExpress.Utils.Design;
using DevExpress.Utils.Serializing;
using System.ComponentModel;

#endregion
namespace DevExpress.XtraScheduler {
	#region SchedulerOptionsCustomization
	/// <summary>
	/// Every setter here compares first and returns on an equal value; none of them calls
	/// OnChanged, so assigning a property changes the stored value without notifying listeners.
	/// </summary>
	public class SchedulerOptionsCustomization : BaseOptions {
		#region Fields

		/// <summary>
		/// Eight UsedAppointmentType fields set which appointments each user action applies to;
		/// Reset starts all of them at All.
		/// </summary>
		UsedAppointmentType allowAppointmentDrag;
		UsedAppointmentType allowAppointmentResize;
		UsedAppointmentType allowAppointmentDelete;
		UsedAppointmentType allowAppointmentCopy;
		UsedAppointmentType allowAppointmentCreate;
		UsedAppointmentType allowAppointmentEdit;
		UsedAppointmentType allowInplaceEditor;
		UsedAppointmentType allowAppointmentDragBetweenResources;
		bool allowAppointmentMultiSelect;
		AppointmentConflictsMode allowAppointmentConflicts;
		#endregion
		public SchedulerOptionsCustomization() {
			// Reset runs in the constructor so a new instance matches the DefaultValue attributes:
			// All for every permission, true for multi-select and Allowed for conflicts.
			Reset();
		}
		#region Properties

		/// <summary>
		/// The DefaultValue here must stay equal to what Reset assigns, because designers and
		/// serializers treat the attribute value as the property's default.
		/// </summary>
		[ Description("Gets or sets a value that specifies whether an end-user is allowed to copy appointments."), DefaultValue(UsedAppointmentType.All), XtraSerializableProperty]
		public UsedAppointmentType AllowAppointmentCopy {
			get { return this.allowAppointmentCopy; }
			set {
				if (this.allowAppointmentCopy == value)
					return;
				this.allowAppointmentCopy = value;
			}
		}
		[ Description("Gets or sets a value that specifies whether an end-user is allowed to create new appointments."), DefaultValue(UsedAppointmentType.All), XtraSerializableProperty]
		public UsedAppointmentType AllowAppointmentCreate {
			get { return this.allowAppointmentCreate; }
			set {
				if (this.allowAppointmentCreate == value)
					return;
				this.allowAppointmentCreate = value;
			}
		}
		[ Description("Gets or sets a value that specifies whether an end-user is allowed to delete appointments."), DefaultValue(UsedAppointmentType.All), XtraSerializableProperty]
		public UsedAppointmentType AllowAppointmentDelete {
			get { return this.allowAppointmentDelete; }
			set {
				if (this.allowAppointmentDelete == value)
					return;
				this.allowAppointmentDelete = value;
			}
		}
		[ XtraSerializableProperty, DefaultValue(UsedAppointmentType.All), Description("Gets or sets a value that specifies whether an end-user is allowed to drag and drop appointments to another time slot or date.") ]
		public UsedAppointmentType AllowAppointmentDrag {
			get { return this.allowAppointmentDrag; }
			set {
				if (this.allowAppointmentDrag == value)
					return;
				this.allowAppointmentDrag = value;
			}
		}
		[ XtraSerializableProperty, DefaultValue(UsedAppointmentType.All), Description("Gets or sets a value that specifies whether an end-user is allowed to edit appointments.") ]
		public UsedAppointmentType AllowAppointmentEdit {
			get { return this.allowAppointmentEdit; }
			set {
				if (this.allowAppointmentEdit == value)
					return;
				this.allowAppointmentEdit = value;
			}
		}
		[ Description("Gets or set a value that specifies whether an end-user is allowed to change the time boundaries of appointments."), DefaultValue(UsedAppointmentType.All), XtraSerializableProperty]
		public UsedAppointmentType AllowAppointmentResize {
			get { return this.allowAppointmentResize; }
			set {
				if (this.allowAppointmentResize == value)
					return;
				this.allowAppointmentResize = value;
			}
		}
		[ Description("Gets or sets a value that specifies whether an end-user is allowed to drag and drop appointments between resources."), DefaultValue(UsedAppointmentType.All), XtraSerializableProperty]
		public UsedAppointmentType AllowAppointmentDragBetweenResources {
			get { return this.allowAppointmentDragBetweenResources; }
			set {
				if(this.allowAppointmentDragBetweenResources == value)
					return;
				this.allowAppointmentDragBetweenResources = value;
			}
		}
		[ XtraSerializableProperty, Description("Gets or sets a value that specifies whether an inplace editor can be activated for an appointment."), DefaultValue(UsedAppointmentType.All)]
		public UsedAppointmentType AllowInplaceEditor {
			get { return this.allowInplaceEditor; }
			set {
				if (this.allowInplaceEditor == value)
					return;
				this.allowInplaceEditor = value;
			}
		}
		/// <summary>
		/// Unlike the permissions, multi-select is a plain on/off flag rather than an appointment
		/// type filter.
		/// </summary>
		[ Description("Gets or sets a value that specifies whether an end-user is allowed to select more than one appointment simultaneously."), DefaultValue(true), XtraSerializableProperty]
		public bool AllowAppointmentMultiSelect {
			get { return this.allowAppointmentMultiSelect; }
			set {
				if (this.allowAppointmentMultiSelect == value)
					return;
				this.allowAppointmentMultiSelect = value;
			}
		}
		/// <summary>
		/// Conflicts use their own mode enum instead of UsedAppointmentType, defaulting to Allowed.
		/// </summary>
		[ XtraSerializableProperty, DefaultValue(AppointmentConflictsMode.Allowed), Description("Gets or sets a value that specifies whether an end-user is allowed to share the schedule time between two or more appointments.")]
		public AppointmentConflictsMode AllowAppointmentConflicts {
			get { return this.allowAppointmentConflicts; }
			set {
				if (this.allowAppointmentConflicts == value)
					return;
				this.allowAppointmentConflicts = value;
			}
		}
		#endregion
		#region Reset
		/// <summary>
		/// Fields are written directly rather than through the properties, which makes no
		/// difference to notification here since the setters raise none.
		/// </summary>
		public override void Reset() {
			this.allowAppointmentCopy = UsedAppointmentType.All;
			this.allowAppointmentCreate = UsedAppointmentType.All;
			this.allowAppointmentDelete = UsedAppointmentType.All;
			this.allowAppointmentDrag = UsedAppointmentType.All;
			this.allowAppointmentEdit = UsedAppointmentType.All;
			this.allowAppointmentResize = UsedAppointmentType.All;
			this.allowInplaceEditor = UsedAppointmentType.All;
			this.allowAppointmentDragBetweenResources = UsedAppointmentType.All;
			this.allowAppointmentMultiSelect = true;
			this.allowAppointmentConflicts = AppointmentConflictsMode.Allowed;
		}
		#endregion
	}
    #endregion

	#region SchedulerOptionsView
	/// <summary>
	/// Every setter in this class raises OnChanged only when the value really changes, passing the
	/// property name with the old and new values.
	/// </summary>
	public class SchedulerOptionsView : SchedulerNotificationOptions {
		bool hideSelection;
		bool showOnlyResourceAppointments;
		ToolTipVisibility toolTipVisibility;
		FirstDayOfWeek firstDayOfWeek;
		public SchedulerOptionsView() {
			Reset();
		}
		[ XtraSerializableProperty, DefaultValue(false), Description("Gets or sets a value that specifies whether the selected time slot remains highlighted when the scheduler control loses focus.")]
		public bool HideSelection {
			get { return this.hideSelection; }
			set {
				if (this.hideSelection == value)
					return;
				this.hideSelection = value;
				// Because the value is a bool that has just changed, the old value is recovered by
				// negating the new one; setting true reports old false and new true.
				OnChanged(new BaseOptionChangedEventArgs("HideSelection", !this.hideSelection, this.hideSelection));
			}
		}
		[ XtraSerializableProperty, DefaultValue(FirstDayOfWeek.System), Description("Gets or sets the day which the scheduler's view week starts from.")]
		public FirstDayOfWeek FirstDayOfWeek {
			get { return this.firstDayOfWeek; }
			set {
				if (this.firstDayOfWeek == value)
					return;
				// The old value is captured before the field is overwritten; reading it afterwards
				// would report the new value twice.
				FirstDayOfWeek oldValue = this.firstDayOfWeek;
				this.firstDayOfWeek = value;
				OnChanged(new BaseOptionChangedEventArgs("FirstDayOfWeek", oldValue, this.firstDayOfWeek));
			}
		}
		[ XtraSerializableProperty, DefaultValue(ToolTipVisibility.Standard), Description("Gets or sets the visibility of the scheduler's tooltips.")]
		public ToolTipVisibility ToolTipVisibility {
			get { return this.toolTipVisibility; } 
			set {
				if(this.toolTipVisibility == value)
					return;
				// Same capture-before-assign order as FirstDayOfWeek, so listeners see the true
				// previous visibility.
				ToolTipVisibility oldValue = this.toolTipVisibility;
				this.toolTipVisibility = value;
				OnChanged(new BaseOptionChangedEventArgs("ToolTipVisibility", oldValue, this.toolTipVisibility));
			}
		}
		[ Description("Gets or sets a value that specifies whether appointments that do not belong to any resource are visible in the scheduling area."), DefaultValue(false), XtraSerializableProperty]
		public bool ShowOnlyResourceAppointments {
			get { return this.showOnlyResourceAppointments; }
			set {
				if (this.showOnlyResourceAppointments == value)
					return;
				this.showOnlyResourceAppointments = value;
			   // Old value is again the negation of the new one, which holds because the early
			   // return ensures the flag actually flipped.
			   OnChanged(new BaseOptionChangedEventArgs("ShowOnlyResourceAppointments", !this.showOnlyResourceAppointments, this.showOnlyResourceAppointments));
			}
		}
		/// <summary>
		/// Assigns fields directly, so a reset raises no change notifications even when values
		/// differ from the current ones; the defaults match the DefaultValue attributes.
		/// </summary>
		public override void Reset() {
			this.hideSelection = false;
			this.showOnlyResourceAppointments = false;
			this.toolTipVisibility = ToolTipVisibility.Standard;
			this.firstDayOfWeek = FirstDayOfWeek.System;
		}
	}
	#endregion

	#region SchedulerOptionsBehavior
	/// <summary>
	/// Holds a single behavior flag and, like the view options, notifies listeners through the base
	/// OnChanged when it changes.
	/// </summary>
	public class SchedulerOptionsBehavior : SchedulerNotificationOptions {
		bool showRemindersForm;
		public SchedulerOptionsBehavior() {
			Reset();
		}
		#region ShowRemindersForm

		[XtraSerializableProperty, DefaultValue(true)]
		[Description("Gets or sets whether the Reminders dialog is displayed when a reminder alerts.")]
		public bool ShowRemindersForm {
			get { return this.showRemindersForm; }
			set {
				if (this.showRemindersForm == value)
					return;
				this.showRemindersForm = value;
				// Old value is the negation of the new one, as with the other boolean options.
				OnChanged(new BaseOptionChangedEventArgs("ShowRemindersForm", !this.showRemindersForm, this.showRemindersForm));
			} 
		}
		#endregion
		public override void Reset() {
			// The reminders dialog is shown by default, matching DefaultValue(true); no
			// notification is raised here.
			this.showRemindersForm = true;
		}
	}
	#endregion

}
