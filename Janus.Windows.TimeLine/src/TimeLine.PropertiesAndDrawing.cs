/*
 * Exposes the control's designer-visible appearance, working-time, grouping and timescale
 * settings, and paints items, grid lines and row headers. Most setters validate the value, store
 * it only when it changes, and then call Invalidate or InvalidateTimescale so the change shows on
 * the next paint. The paired ShouldSerializeX and ResetX methods follow the Windows Forms naming
 * pattern the designer uses to decide what to persist and how to restore defaults. Drawing builds
 * a base TimeLineFormatStyle from a control-level style plus default row header and timescale
 * styles, merges per-item and matching format-condition styles on top, draws with the result and
 * then releases its resources. DrawScaleLines calls DrawScaleLinesItem for each visible and each
 * dragged item, which calls DrawItem for the duration bar; DrawRowsItems lays out row header
 * bounds and calls DrawRowsItemsGridLines for record rows.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Reflection;
using System.Windows.Forms;
using System.Text.RegularExpressions;

namespace Janus.Windows.TimeLine
{
	public partial class TimeLine : ScrollableBase , ISupportInitialize
	{
		#region Properties

		#region GroupMode

        /// <summary>
        /// Determines whether groups are collapsed or expanded.
        /// </summary>
		[DescriptionAttribute("Determines whether groups are collapsed or expanded."), CategoryAttribute("Groups & Filter"), DefaultValueAttribute(Janus.Windows.TimeLine.GroupMode.Expanded)]
		public GroupMode GroupMode
		{
			get 
			{
                return groupMode;
			}
			// Rejects values outside the enum, then folds Multiple into Expanded, so this setter
			// never stores Multiple. OnGroupModeChanged fires only when the stored mode actually
			// changes, so assigning Multiple while already Expanded raises nothing.
			set 
			{
				if(!Enum.IsDefined(typeof(GroupMode), value))
					throw new InvalidEnumArgumentException();
                if (value == GroupMode.Multiple)
                    value = GroupMode.Expanded;
                if (this.groupMode != value)
                {
                    this.groupMode = value;
                    OnGroupModeChanged();
                }
			}
		}

		#endregion 

		#region BackColor

		/// <summary>
		/// Indicates the background color of this control.
		/// </summary>
		[DescriptionAttribute("The background color for the TimeLine control.")]
		public new Color BackColor
		{
			// Redeclared with new only to attach its own description; both accessors pass straight
			// through to the base control, and ShouldSerializeBackColor and ResetBackColor below
			// treat SystemColors.Window as the default.
			get
			{
				return base.BackColor;
			}
			set
			{
				base.BackColor = value;
			}
		}

		#endregion 

		#region HostCursor

        /// <summary>
        /// Computes the cursor on every read from the drag state and the item under the mouse, so
        /// the pointer shows resize and move zones without any handler setting it. The setter only
        /// stores the fallback returned when no drag rule applies.
        /// </summary>
        public override Cursor Cursor
        {
            get
            {
                // While a drag of either kind is in progress the horizontal resize cursor is kept,
                // even if the mouse has left the item.
                if (dragging && dragType != ItemDragType.None)
                    return Cursors.SizeWE;

                if (this.allowItemDrag != AllowItemDrag.None)
                {
                    // Cursor here resolves to the Windows Forms Cursor type, so this reads the
                    // mouse's screen position and converts it to client coordinates for hit
                    // testing.
                    Point mousePosition = this.PointToClient(Cursor.Position);
                    TimeLineItem item = GetItemAt(mousePosition.X, mousePosition.Y);
                    if (item != null)
                    {
                        Rectangle itemRectangle = item.Bounds;
                        // Items narrower than 10 pixels are widened to the right to 10 for this
                        // test so they still expose a grab zone; an item at X 100 with width 6 is
                        // tested as running from 100 to 110.
                        if (itemRectangle.Width < 10)
                            itemRectangle.Width = 10;
                        if (itemRectangle.Contains(mousePosition.X, mousePosition.Y) && ((allowItemDrag & AllowItemDrag.Resize) != 0))
                        {
                            // The five-pixel band at either edge is the resize zone. With a
                            // 10-pixel rectangle at X 100 the right band starts at 105 and the
                            // left band ends at 105, so every point inside resolves to resize
                            // before move is considered.
                            if (mousePosition.X >= itemRectangle.Right - 5)
                                return Cursors.SizeWE;
                            else if (mousePosition.X <= itemRectangle.X + 5)
                                return Cursors.SizeWE;
                        }

                        // Reached when resizing is not allowed or the point is away from both edge
                        // bands; the move cursor then appears whenever moving is allowed.
                        if ((allowItemDrag & AllowItemDrag.Move) != 0)
                            return Cursors.SizeAll;                        
                    }
                }

                // No drag and no draggable item under the mouse, so the stored cursor is returned.
                return base.Cursor;
            }
            set { base.Cursor = value; }
        }
		#endregion 

		#region ShouldSerialize, Reset - BackColor
		/// <summary>
		/// Indicates whether the <see cref="BackColor"/> property should be persisted
		/// </summary>
		/// <returns>true if the property setting should be persisted; otherwise, false.</returns>
		public bool ShouldSerializeBackColor()
		{
			// Only a color other than the system window color is written by the designer.
			return !(this.BackColor.Equals(SystemColors.Window));
		}

		/// <summary>
		/// Resets the <see cref="BackColor"/> property to its default value
		/// </summary>
		public void ResetBackColor()
		{
			this.BackColor = SystemColors.Window;
		}
		#endregion // ShouldSerialize, Reset - BackColor

		#region BackgroundImageDrawMode

		/// <summary>
		/// Specifies how the background image of the TimeLine is drawn
		/// </summary>
		[DescriptionAttribute("Specifies how the background image of the TimeLine is drawn"), CategoryAttribute("Appearance"), DefaultValueAttribute(BackgroundImageDrawMode.Stretch)]
		public BackgroundImageDrawMode BackgroundImageDrawMode
		{
			get
			{
				return this.backgroundImageDrawMode;
			}
			set
			{
				// Empty is a defined member of the enum but is rejected separately with
				// InvalidOperationException, so the two kinds of bad value produce different
				// exception types. A valid new mode only triggers a repaint.
				if(!Enum.IsDefined(typeof(BackgroundImageDrawMode), value))
					throw new InvalidEnumArgumentException();

				if(value == BackgroundImageDrawMode.Empty)
					throw new InvalidOperationException(TimeLineStringsResources.EmptyValueNotSupported); 

				if(value != this.backgroundImageDrawMode)
				{
					this.backgroundImageDrawMode = value;
					this.Invalidate();
				}
			}
		}

		#endregion 

		#region WorkStartEndTime - WorkWeek

		/// <summary>
		/// Indicates the start time of the day for the working hours.
		/// </summary>
		/// <remarks>
		/// This property will affect the rendering of the <see cref="Timescale"/> object.
		/// </remarks>
		[Description("Indicates the start time of the day for the working hours."), CategoryAttribute("Working Time"), LocalizableAttribute(true)]
		public TimeSpan WorkStartTime
		{
			get
			{
				return this.workStartTime;
			}
			set
			{
				// No range check is made here, so any TimeSpan is stored; only a change triggers a
				// repaint.
				if(this.workStartTime != value)
				{
					this.workStartTime = value;
					this.Invalidate();
				}
			}
		}
		/// <summary>
		/// Eight o'clock is the implicit default: only a different start time is persisted, and
		/// ResetWorkStartTime goes through the property so the control repaints when the value
		/// changes.
		/// </summary>
		public bool ShouldSerializeWorkStartTime()
		{
			return !this.workStartTime.Equals(new TimeSpan(8, 0, 0));
		}
		public void ResetWorkStartTime()
		{
			this.WorkStartTime = new TimeSpan(8, 0, 0);
		}

		/// <summary>
		/// Indicates the end time of the day for the working hours.
		/// </summary>
		/// <remarks>
		/// This property will affect the rendering of the <see cref="Timescale"/> object.
		/// </remarks>
		[Description("Indicates the end time of the day for the working hours."), CategoryAttribute("Working Time"), LocalizableAttribute(true)]
		public TimeSpan WorkEndTime
		{
			get
			{
				return this.workEndTime;
			}
			set
			{
				if(this.workEndTime != value)
				{
					this.workEndTime = value;

					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// Seventeen o'clock is the implicit end default, handled the same way as the start time.
		/// </summary>
		public bool ShouldSerializeWorkEndTime()
		{
			return !this.workEndTime.Equals(new TimeSpan(17, 0, 0));
		}
		public void ResetWorkEndTime()
		{
			this.WorkEndTime = new TimeSpan(17, 0, 0);
		}

		/// <summary>
		/// Indicates the working days of the week
		/// </summary>
		[Description("Indicates the working days of the week"), CategoryAttribute("Working Time"), LocalizableAttribute(true), DefaultValueAttribute(Janus.Windows.TimeLine.DayOfWeek.Monday | Janus.Windows.TimeLine.DayOfWeek.Tuesday | Janus.Windows.TimeLine.DayOfWeek.Wednesday | Janus.Windows.TimeLine.DayOfWeek.Thursday | Janus.Windows.TimeLine.DayOfWeek.Friday), Editor(typeof(Janus.Windows.TimeLine.Design.FlagsEnumEditor), typeof(UITypeEditor)), TypeConverter(typeof(Janus.Windows.TimeLine.Design.FlagsEnumConverter))]
		public DayOfWeek WorkWeek
		{
			get
			{
				return this.workWeek;
			}
			set
			{
				// The Empty check runs only when the value differs from the stored week, so
				// assigning Empty throws ArgumentException; any non-empty flags combination, such
				// as the declared default of Monday through Friday, is accepted.
				if(this.workWeek != value)
				{
					if(value == Janus.Windows.TimeLine.DayOfWeek.Empty)
						throw new ArgumentException();

					this.workWeek = value;
					this.Invalidate();
				}
			}
		}

		#endregion 

		#region SelectedFormatStyle

		/// <summary>
		/// The TimeLineFormatStyle object used to draw the selected items in the TimeLine.
		/// </summary>
		[DescriptionAttribute("The TimeLineFormatStyle object used to draw the selected items in the TimeLine."), CategoryAttribute("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), TypeConverter(typeof(ExpandableObjectConverter))]
		public TimeLineFormatStyle SelectedFormatStyle
		{
			get
			{
				return this.selectedFormatStyle;
			}
		}
		/// <summary>
		/// Persistence of the style object is delegated to the style itself.
		/// ResetSelectedFormatStyle resets and repaints only when the style reports non-default
		/// content, so resetting an untouched style does nothing.
		/// </summary>
		public bool ShouldSerializeSelectedFormatStyle()
		{
			return this.selectedFormatStyle.ShouldSerialize();
		}
		public void ResetSelectedFormatStyle()
		{
			if(this.selectedFormatStyle.ShouldSerialize())
			{
				this.selectedFormatStyle.Reset();
				this.Invalidate();
			}
		}

		#endregion

		#region IdleFormatStyle

		/// <summary>
		/// Indicates the way the selected item in the control is highlighted when the control loses focus
		/// </summary>
		[Description("Indicates the way the selected item in the control is highlighted when the control loses focus"), Category("Appearance"), DefaultValue(Janus.Windows.TimeLine.HideSelection.HighlightInactive)]
		public HideSelection HideSelection
		{
            get
            {
                return this.hideSelection;
            }
            set
            {
                // The stored value is read in DrawScaleLinesItem, where only HighlightInactive
                // gives selected items a highlight while the control lacks focus.
                if (this.hideSelection != value)
                {
                    this.hideSelection = value;
                    this.Invalidate();
                }
            }
        }

		/// <summary>
		/// The TimeLineFormatStyle object used to draw the selected items in the TimeLine when the control does not have the focus.
		/// </summary>
		[DescriptionAttribute("The TimeLineFormatStyle object used to draw the selected items in the TimeLine when the control does not have the focus."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), TypeConverter(typeof(ExpandableObjectConverter)), CategoryAttribute("Appearance")]
		public TimeLineFormatStyle SelectedInactiveFormatStyle
		{
			get
			{
				return this.selectedInactiveFormatStyle;
			}
		}
		/// <summary>
		/// Same delegation pattern as the focused selection style; this style is merged only when
		/// the control lacks focus and HideSelection is HighlightInactive.
		/// </summary>
		public bool ShouldSerializeSelectedInactiveFormatStyle()
		{
			return this.selectedInactiveFormatStyle.ShouldSerialize();
		}
		public void ResetSelectedInactiveFormatStyle()
		{
			if(this.selectedInactiveFormatStyle.ShouldSerialize())
			{
				this.selectedInactiveFormatStyle.Reset();
				this.Invalidate();
			}
		}

		#endregion 

		#region ** Format Style **

		#region ItemsFormatStyle

		/// <summary>
		/// Base style for every item. DrawScaleLines wraps it together with the default row header
		/// and timescale styles before merging per-item and condition styles, and content
		/// serialization lets the designer write its sub-properties individually.
		/// </summary>
		[DescriptionAttribute("The TimeLineFormatStyle object used to draw the items objects in the TimeLine control."), TypeConverter(typeof(ExpandableObjectConverter)), CategoryAttribute("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeLineFormatStyle ItemsFormatStyle
		{
			get
			{
				return this.itemsFormatStyle;
			}
		}

		#endregion

		#region BackgroundFormatStyle

		[DescriptionAttribute("The TimeLineFormatStyle object used to draw the background of the TimeLine control."), TypeConverter(typeof(ExpandableObjectConverter)), CategoryAttribute("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeLineFormatStyle BackgroundFormatStyle
		{
			get
			{
				return this.backgroundFormatStyle;
			}
		}

		#endregion

		#region WorkTimeFormatStyle

		/// <summary>
		/// The TimeLineFormatStyle object used to draw the background of the working time in the TimeLine control.
		/// </summary>
		[CategoryAttribute("Working Time"), TypeConverter(typeof(ExpandableObjectConverter)), DescriptionAttribute("The TimeLineFormatStyle object used to draw the background of the working time in the TimeLine control."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeLineFormatStyle WorkingTimeFormatStyle
		{
			get
			{
				return this.workingTimeFormatStyle;
			}
		}

		#endregion

		#region ShouldSerialize, Reset - ItemsFormatStyle

		/// <summary>
		/// The reset below resets and repaints only when the style holds non-default values.
		/// </summary>
		public bool ShouldSerializeItemsFormatStyle()
		{
			return this.itemsFormatStyle.ShouldSerialize();
		}
		public void ResetItemsFormatStyle()
		{
			if(this.itemsFormatStyle.ShouldSerialize())
			{
				this.itemsFormatStyle.Reset();
				this.Invalidate();
			}
		}

		#endregion 

		#endregion 

		#region Timescale - TopTier, TimescaleTiers

		/// <summary>
		/// The TimeScale object containing the properties for the top tier in the TimeLine control.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content), CategoryAttribute("TimeLine Items"), DescriptionAttribute("The TimeScale object containing the properties for the top tier in the TimeLine control.")]
		public Timescale TopTier
		{
			get
			{
				return this.topTier;
			}
		}

		/// <summary>
		/// The TimeScale object containing the properties for the middle tier in the TimeLine control.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content), CategoryAttribute("Timescale"), DescriptionAttribute("The TimeScale object containing the properties for the middle tier in the TimeLine control.")]
		public Timescale MiddleTier
		{
			get
			{
				return this.middleTier;
			}
		}

		/// <summary>
		/// The TimeScale object containing the properties for the bottom tier in the TimeLine control.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content), CategoryAttribute("Timescale"), DescriptionAttribute("The TimeScale object containing the properties for the bottom tier in the TimeLine control.")]
		public Timescale BottomTier
		{
			get
			{
				return this.bottomTier;
			}
		}

		/// <summary>
		/// Determines how many timescale tiers will be displayed in the TimeLine control.
		/// </summary>
		[Description("Determines how many timescale tiers will be displayed in the TimeLine control."), Category("Timescale"), DefaultValue(Janus.Windows.TimeLine.TimescaleTiers.TwoTiers)]
		public TimescaleTiers TimescaleTiers
		{
            get
            {
                return this.timescaleTiers;
            }
            set
            {
                // ValidatingTimeScaleTiers runs only when the value changes. A rejected value
                // throws ArgumentException and leaves the current tier count as it was, while an
                // accepted one calls InvalidateTimescale instead of a plain Invalidate.
                if (this.timescaleTiers != value)
                {
                    if (this.ValidatingTimeScaleTiers(value))
                    {
                        this.timescaleTiers = value;
                        this.InvalidateTimescale();
                        return;
                    }
                    throw new ArgumentException(TimeLineStringsResources.ArgumentIsInvalidTimescaleTiers);
                }
            }
        }
		#endregion 

		#region ** TimelineFormatStyle **

		#region LowerScaleTierFormatStyle

		/// <summary>
		/// The TimeLineFormatStyle object used to draw the bottom tier scale of the TimeLine control.
		/// </summary>
		[DescriptionAttribute("The TimeLineFormatStyle object used to draw the bottom tier scale of the TimeLine control."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), TypeConverter(typeof(ExpandableObjectConverter)), CategoryAttribute("Appearance")]
		public TimeLineFormatStyle LowerScaleTierFormatStyle
		{
			get
			{
				return this.lowerScaleTierFormatStyle;
			}
		}

		#endregion

		#region UpperScaleTiersFormatStyle

		/// <summary>
		/// The TimeLineFormatStyle object used to draw the top and middle tiers tier scale of the TimeLine control.
		/// </summary>
		[DescriptionAttribute("The TimeLineFormatStyle object used to draw the top and middle tiers tier scale of the TimeLine control."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), TypeConverter(typeof(ExpandableObjectConverter)), CategoryAttribute("Appearance")]
		public TimeLineFormatStyle UpperScaleTiersFormatStyle
		{
			get
			{
				return this.upperScaleTiersFormatStyle;
			}
		}

		#endregion

		#region ShouldSerialize, Reset - UpperScaleTiersFormatStyle, LowerScaleTierFormatStyle

		/// <summary>
		/// These two tier style resets reset the style when it holds non-default values and do not
		/// call Invalidate themselves.
		/// </summary>
		public bool ShouldSerializeLowerScaleTierFormatStyle()
		{
			return this.lowerScaleTierFormatStyle.ShouldSerialize();
		}
		public void ResetLowerScaleTierFormatStyle()
		{
			if(this.lowerScaleTierFormatStyle.ShouldSerialize())
				this.lowerScaleTierFormatStyle.Reset();
		}

		public bool ShouldSerializeUpperScaleTiersFormatStyle()
		{
			return  this.upperScaleTiersFormatStyle.ShouldSerialize();
		}
		public void ResetUpperScaleTiersFormatStyle()
		{
			if(this.upperScaleTiersFormatStyle.ShouldSerialize())
				this.upperScaleTiersFormatStyle.Reset();
		}

		#endregion 

		#endregion 

        #region ItemsBarFormatStyle

        /// <summary>
        /// The TimeLineFormatStyle object that will be applied to the duration bar of the items.
        /// </summary>
        [Description("The TimeLineFormatStyle object that will be applied to the duration bar of the items."), Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public TimeLineFormatStyle ItemsBarFormatStyle
        {
            get { return this.itemsBarFormatStyle; }
        }

        /// <summary>
        /// Base for item bar styles: DrawScaleLines merges each item's ItemBarFomatStyle and each
        /// matching condition's ItemsBarFormatStyle onto it, and DrawScaleLinesItem takes its
        /// border pen color from the resulting BackColor.
        /// </summary>
        public bool ShouldSerializeItemsBarFormatStyle()
        {
            return this.itemsBarFormatStyle.ShouldSerialize();
        }

        public void ResetItemsBarFormatStyle()
        {
            if (this.itemsBarFormatStyle.ShouldSerialize())
            {
                this.itemsBarFormatStyle.Reset();
                this.Invalidate();
            }
        }

        #endregion 

		#region RowHeadersFormatStyle

		/// <summary>
		/// The TimeLineFormatStyle object used to draw the row headers.
		/// </summary>
		[TypeConverter(typeof(ExpandableObjectConverter)), DescriptionAttribute("The TimeLineFormatStyle object used to draw the row headers."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), CategoryAttribute("Appearance")]
		public TimeLineFormatStyle RowHeadersFormatStyle
		{
			get
			{
				return this.rowHeadersFormatStyle;
			}
		}

		#endregion

		#region GroupRowFormatStyle

		/// <summary>
		/// Format setting used to draw group header rows.
		/// </summary>
		[CategoryAttribute("Appearance"), DescriptionAttribute("Format setting used to draw group header rows."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeLineFormatStyle GroupRowsFormatStyle
		{
			get
			{
				return this.groupRowsFormatStyle;
			}
		}

		#region ShouldSerialize, Reset - GroupRowsFormatStyle

		/// <summary>
		/// ResetGroupRowsFormatStyle reuses this method as its test, so both agree on what counts
		/// as default.
		/// </summary>
		public bool ShouldSerializeGroupRowsFormatStyle()
		{
			return this.groupRowsFormatStyle.ShouldSerialize();
		}

		public void ResetGroupRowsFormatStyle()
		{
			if(this.ShouldSerializeGroupRowsFormatStyle())
			{
				this.groupRowsFormatStyle.Reset();
				this.Invalidate();
			}
		}

		#endregion 

		#endregion 

		#region GroupIndent

		/// <summary>
		/// The distance, in pixels, to indent group levels.
		/// </summary>
		[DescriptionAttribute("The distance, in pixels, to indent group levels."), CategoryAttribute("Groups & Filter"), DefaultValue(20)]
		public int GroupIndent
		{
			get
			{				
				return this.groupIndent;
			}
			set
			{								
				// Values below 14 throw ArgumentOutOfRangeException, checked only when the value
				// differs. The indent is multiplied by a row's level, so a level-2 record with the
				// default of 20 starts 40 pixels in.
				if(this.groupIndent != value)
				{
					if(value < 14)
						throw new ArgumentOutOfRangeException(TimeLineStringsResources.TheValueIsTooSmall);

					this.groupIndent = value;
					this.Invalidate();
				}
			}
		}

		#endregion 

		/// <summary>
		/// True only when theming is on and the requested area's bit is set in ThemedAreas; drawing
		/// code uses it to choose between theme painter pens and brushes and format-style colors.
		/// </summary>
		internal bool IsVisualStyle(ThemedArea area)
		{
			if (themed && (ThemedAreas & area) != 0)
				return true;

			return false;
		}

		#region HeaderAppearance

		/// <summary>
		/// Determines the appearance of the headers in the TimeLine
		/// </summary>
		[DescriptionAttribute("Determines the appearance of the headers in the TimeLine"), Category("Appearance"), DefaultValue(Appearance.Light3D)]
		public Appearance HeaderAppearance
		{
			get
			{
				return this.headerAppearance;
			}
			set
			{
				// Undefined values are rejected before the equality check, so they throw even when
				// nothing would change.
				if(!Enum.IsDefined(typeof(Appearance), value))
					throw new InvalidEnumArgumentException();

				if(this.headerAppearance != value)
				{
					this.headerAppearance = value;
					this.Invalidate();
				}
			}
		}

		#endregion 

		#region ItemsLineStyle

		/// <summary>
		/// Specifies the border style for the TimeLineItem objects.
		/// </summary>
		[DescriptionAttribute("Specifies the border style for the TimeLineItem objects."), Category("TimeLine Items"), DefaultValue(Janus.Windows.TimeLine.ItemsLineStyle.None)]
		public ItemsLineStyle ItemsLineStyle
		{
			get
			{
				return this.itemsLineStyle;
			}
			set
			{
				// This value drives the border pen in DrawScaleLinesItem: Solid and SmallDots draw
				// a border in the item bar back color, and any other value draws none.
				if(!Enum.IsDefined(typeof(ItemsLineStyle), value))
					throw new InvalidEnumArgumentException();

				if(this.itemsLineStyle != value)
				{
					this.itemsLineStyle = value;
					this.Invalidate();
				}
			}
		}

        #endregion

        #endregion

        #region Drawing

        /// <summary>
        /// Paints each visible item and then each item being dragged, so dragged items land on top.
        /// The shared StringFormat is switched to bottom alignment for item text and set back to
        /// Center at the end.
        /// </summary>
        private void DrawScaleLines(Graphics g, StringFormat format, Rectangle clipRectangle)
        {
            format.LineAlignment = StringAlignment.Far;
            // Prepare format styles to draw.
            TimeLineFormatStyle formatStyle = new TimeLineFormatStyle(itemsFormatStyle, DefaultGetRowHeaderFormatStyle(), DefaultGetRowTimescaleFormatStyle(), DefaultGetMasterTimescaleFormatStyle());
            TimeLineFormatStyle itemBarFormatStyle = new TimeLineFormatStyle(ItemsBarFormatStyle, DefaultGetRowHeaderFormatStyle(), DefaultGetRowTimescaleFormatStyle(), DefaultGetMasterTimescaleFormatStyle());

            TimeLineFormatStyle fs;
            TimeLineFormatStyle ibfs;
            int itemHeaderWidth;
            Rectangle rect;
            TimeLineFormatStyle fs0, ibfs0;
            Rectangle ibr;
            TimeLineFormatStyle fs1, ibfs1;
            Rectangle cr = this.ClientRectangle;
            // Left edge of the scrollable area, passed to DrawScaleLinesItem as the boundary that
            // images and text are pushed to the right of.
            itemHeaderWidth = GetScrollableRectangle(cr.Left);

            // Draw items.
            foreach (TimeLineItem item in visibleItems)
            {
                if (item.IsVisible)
                {
                    // Items whose bounds miss the clip rectangle are skipped before any style
                    // work.
                    rect = Rectangle.Intersect(clipRectangle, Janus.Windows._2007._HelperMethods.ConvertBounds(item.bounds));
                    if (!rect.IsEmpty)
                    {
                        fs = formatStyle;
                        ibfs = itemBarFormatStyle;
                        if (item.FormatStyle != null && !item.FormatStyle.IsEmpty)
                            fs = fs.Merge(item.FormatStyle);
                        if (item.ItemBarFomatStyle != null && !item.ItemBarFomatStyle.IsEmpty)
                            ibfs = ibfs.Merge(item.ItemBarFomatStyle);

                        fs0 = fs;
                        ibfs0 = ibfs;

                        // Conditions are applied in collection order. An AllowMerge condition
                        // stacks onto the result so far, while any other matching condition
                        // restarts from the item-level style fs and drops earlier conditions'
                        // contributions. With matching conditions A (merge), B (no merge) and C
                        // (merge), the result is fs merged with B and then C, and A is lost.
                        foreach (TimeLineFormatCondition fc in formatConditions)
                        {
                            if (fc.Enabled && fc.IsMatch(item))
                            {
                                if (fc.AllowMerge)
                                {
                                    fs0 = fs0.Merge(fc.FormatStyle);
                                    ibfs0 = ibfs0.Merge(fc.ItemsBarFormatStyle);
                                }
                                else
                                {
                                    fs0 = fs.Merge(fc.FormatStyle);
                                    ibfs0 = ibfs.Merge(fc.ItemsBarFormatStyle);
                                }
                            }
                        }

                        // The fully merged styles are handed to the item drawer and then have
                        // their resources released.
                        fs = fs0;
                        ibfs = ibfs0;

                        DrawScaleLinesItem(g, format, item, itemHeaderWidth, fs, ibfs, clipRectangle);
                        fs.DisposeResources();
                        ibfs.DisposeResources();
                    }
                }
            }

            // Draw items dragging.
            if (draggingItems != null && draggingItems.Count > 0)
            {
                // Dragged items get the same style resolution as visible items, but they are not
                // filtered by IsVisible and they are drawn afterwards so they overlay the rest.
                foreach (TimeLineItem item in draggingItems)
                {
                    ibr = Rectangle.Intersect(clipRectangle, Janus.Windows._2007._HelperMethods.ConvertBounds(item.bounds));
                    if (!ibr.IsEmpty)
                    {
                        fs = formatStyle;
                        ibfs = itemBarFormatStyle;
                        if (item.FormatStyle != null && !item.FormatStyle.IsEmpty)
                            fs = fs.Merge(item.FormatStyle);
                        if (item.ItemBarFomatStyle != null && !item.ItemBarFomatStyle.IsEmpty)
                            ibfs = ibfs.Merge(item.ItemBarFomatStyle);

                        fs1 = fs;
                        ibfs1 = ibfs;

                        foreach (TimeLineFormatCondition fc in formatConditions)
                        {
                            if (fc.Enabled && fc.IsMatch(item))
                            {
                                if (fc.AllowMerge)
                                {
                                    fs1 = fs1.Merge(fc.FormatStyle);
                                    ibfs1 = ibfs1.Merge(fc.ItemsBarFormatStyle);
                                }
                                else
                                {
                                    fs1 = fs.Merge(fc.FormatStyle);
                                    ibfs1 = ibfs.Merge(fc.ItemsBarFormatStyle);
                                }
                            }
                        }

                        fs = fs1;
                        ibfs = ibfs1;

                        DrawScaleLinesItem(g, format, item, itemHeaderWidth, fs, ibfs, clipRectangle);
                        fs.DisposeResources();
                        ibfs.DisposeResources();
                    }
                }
            }

            // Restored to Center for any drawing that uses the same StringFormat afterwards.
            format.LineAlignment = StringAlignment.Center;
            formatStyle.DisposeResources();
            itemBarFormatStyle.DisposeResources();
        }
        /// <summary>
        /// Fills the item's Bounds with the style's background brush and then draws its background
        /// image. DrawScaleLinesItem calls it with the item bar style to paint the duration bar,
        /// and nothing is drawn when the style has neither.
        /// </summary>
        private void DrawItem(Graphics g, TimeLineItem item, TimeLineFormatStyle formatStyle, Rectangle clipRectangle)
        {
            Rectangle itemRectangle = item.Bounds;

            Brush br = formatStyle.GetBackgroundBrush(itemRectangle);
            if (br != null)
                g.FillRectangle(br, itemRectangle);

            if (formatStyle.BackgroundImage != null)
                DrawBackgroundImage(g, itemRectangle, formatStyle.BackgroundImage, formatStyle.BackgroundImageDrawMode, clipRectangle);
        }
        /// <summary>
        /// Draws one item in layers: background, optional duration bar, image, duration text and
        /// border. Image and text are kept to the right of headerWidth, and when an image is drawn
        /// both headerWidth and the text bounds shift right by its width plus 4 pixels so the text
        /// starts after it.
        /// </summary>
        internal void DrawScaleLinesItem(Graphics g, StringFormat format, TimeLineItem item, int headerWidth, TimeLineFormatStyle format_style, TimeLineFormatStyle itembar_format_style, Rectangle clip)
        {
            Rectangle itemBounds = Janus.Windows._2007._HelperMethods.ConvertBounds(item.bounds);
            Rectangle itemBarBounds = itemBounds;

            // A selected item gets the focused selection style when the control contains focus.
            // Without focus it gets the inactive style only for HideSelection.HighlightInactive;
            // otherwise it draws like an unselected item.
            if (item.Selected)
            {
                if (!this.ContainsFocus)
                {
                    if (this.hideSelection == HideSelection.HighlightInactive)
                        format_style = format_style.Merge(selectedInactiveFormatStyle);
                }
                else
                    format_style = format_style.Merge(selectedFormatStyle);
            }

            #region Draw item background

            Rectangle itemBackgroundBounds = Janus.Windows._2007._HelperMethods.ConvertBounds(item.bounds);
            Brush backgroundBrush = format_style.GetBackgroundBrush(itemBackgroundBounds);
            // The fore brush is derived from the style with the control's ForeColor passed in; a
            // null brush suppresses the text below.
            Brush brush = format_style.GetForeBrush(this.ForeColor);

            if (backgroundBrush != null)
                g.FillRectangle(backgroundBrush, itemBackgroundBounds);

            if (format_style.BackgroundImage != null)
                DrawBackgroundImage(g, itemBackgroundBounds, format_style.BackgroundImage, format_style.BackgroundImageDrawMode, clip);

            #endregion

            #region Draw builtin duration bar

            // The bar is drawn only for items with a positive duration and only when duration bars
            // are enabled.
            if (item.ItemDuration > 0 && this.drawDurationBars)
            {
                DrawItem(g, item, itembar_format_style, clip);
            }

            #endregion

            #region Draw item image

            Image itemImage = GetItemImage(item);
            if (itemImage != null)
            {
                Size imageSize = itemImage.Size;

                // An item scrolled partly under the header area is trimmed on the left: an item at
                // X 80 and width 200 with headerWidth 120 becomes X 120 and width 160.
                if (itemBarBounds.Left < headerWidth)
                {
                    itemBarBounds.Width -= (headerWidth - itemBarBounds.Left);
                    itemBarBounds.X = headerWidth;
                }

                // The image is drawn only if the visible part is wider than it, and it is
                // vertically centered: a 20-pixel row with a 16-pixel image is drawn 2 pixels
                // down.
                if (itemBarBounds.Width > imageSize.Width)
                {
                    g.DrawImage(itemImage, itemBarBounds.X, itemBarBounds.Y + (itemBarBounds.Height - imageSize.Height) / 2, imageSize.Width, imageSize.Height);
                    headerWidth += imageSize.Width + 4;

                    itemBounds.X += imageSize.Width + 4;
                    itemBounds.Width -= imageSize.Width + 4;
                }
            }
            #endregion

            #region Draw item text

            if (this.drawItemTexts)
            {
                // Text appears only for items whose IsForced is true and that keep some width
                // after the image offset.
                if (item.IsForced && itemBounds.Width > 0)
                {
                    string durationText = GetDuration(item);

                    if (brush != null)
                    {
                        // Same left trim as for the image, applied to the text bounds against the
                        // possibly increased headerWidth.
                        if (itemBounds.Left < headerWidth)
                        {
                            itemBounds.Width -= (headerWidth - itemBounds.Left);
                            itemBounds.X = headerWidth;
                            durationText = "ttt" + durationText;
                        }

                        if (itemBounds.Width > 0)
                            g.DrawString(durationText, format_style.MergeFont(this.Font), brush, itemBounds, format);
                    }
                }
            }
            #endregion 

            Pen linePen = null;
            // The border pen color comes from the item bar style's BackColor; the pen is created
            // per item and disposed right after drawing.
            if (this.ItemsLineStyle == ItemsLineStyle.Solid)
                linePen = new Pen(itembar_format_style.BackColor);
            else if (this.ItemsLineStyle == ItemsLineStyle.SmallDots)
                linePen = Janus.Windows._2007._HelperMethods.CreateDotedPen(Color.Empty, itembar_format_style.BackColor);

            if (linePen != null)
            {
                Janus.Windows._2007._HelperMethods.DrawRectangle(g, linePen, Janus.Windows._2007._HelperMethods.ConvertBounds(item.bounds));
                linePen.Dispose(); linePen = null;
            }
        }

        /// <summary>
        /// Draws vertical lines every cellWidth pixels from timeAreaLeft and horizontal lines every
        /// rowHeight minus one pixels, both starting one pixel below the header inside the clip
        /// rectangle. When grid lines are themed the theme painter's pen is used instead, and Dot
        /// style is applied to whichever pen is chosen.
        /// </summary>
        private void DrawGridLines(Graphics g, Rectangle clipRectangle)
        {
            if (this.GridLines == GridLines.None)
                return;

            Pen gridLinesPen = new Pen(gridLinesColor);

            bool visualStyles = IsVisualStyle(ThemedArea.GridLines);
            VisualStyle visualStyle = GetVisualStyle(ThemedArea.GridLines);
            if (visualStyles)
                gridLinesPen = themePainter.GetPen(visualStyle);

            if (this.GridLineStyle == GridLineStyle.Dot)
                gridLinesPen.DashStyle = DashStyle.Dot;

            if (this.GridLines == GridLines.Vertical || this.GridLines == GridLines.Both)
            {
                // Vertical lines run from below the header to the clip bottom; with timeAreaLeft
                // 150, cellWidth 30 and a clip right edge of 260 they fall at 150, 180, 210 and
                // 240.
                int x = (int)timeAreaLeft, y = clipRectangle.Top + GetHeaderHeight() + 1, height = clipRectangle.Bottom;

                while (x <= clipRectangle.Right)
                {
                    g.DrawLine(gridLinesPen, x, y, x, height);
                    x += cellWidth;
                }
            }

            if (this.GridLines == GridLines.Horizontal || this.GridLines == GridLines.Both)
            {
                int x = clipRectangle.Left, y = GetHeaderHeight() + 1 + clipRectangle.Top, width = clipRectangle.Right;

                while (y <= clipRectangle.Bottom)
                {
                    g.DrawLine(gridLinesPen, x, y, width, y);
                    // Rows overlap by one pixel, matching the rowHeight minus one step used when
                    // row headers are laid out.
                    y += (rowHeight - 1);
                }
            }

            gridLinesPen.Dispose();
            gridLinesPen = null;
        }

        /// <summary>
        /// Walks every row header in order, giving bounds to those drawn and Rectangle.Empty to
        /// those scrolled above firstVisibleHeader or lying below the client area, so code reading
        /// header bounds only finds drawn rows. Group rows are passed to DrawRowsItemsGroups;
        /// record rows draw their item and their indent area.
        /// </summary>
        private void DrawRowsItems(Graphics g, Rectangle clipRectangle, StringFormat format)
        {
            if (rowHeaders == null || rowHeaders.Count == 0)
                return; // Nothing to draw.

            // top is the y of the next row to draw, and iniY keeps the first row's y just below
            // the header.
            int top = GetHeaderHeight() + ClientRectangle.Top + 1, iniY = top;

            TimescaleRowHeader prevLevelDrawn = null;
            bool visualStyles = IsVisualStyle(ThemedArea.GroupRows);
            bool visualStylesHeaders = IsVisualStyle(ThemedArea.RowHeader);
            TimeLineFormatStyle gfs = new TimeLineFormatStyle(groupRowsFormatStyle, DefaultGetRowHeaderFormatStyle(), DefaultGetRowTimescaleFormatStyle(), DefaultGetMasterTimescaleFormatStyle());
            TimeLineFormatStyle fs = new TimeLineFormatStyle(rowHeadersFormatStyle, DefaultGetRowHeaderFormatStyle(), DefaultGetRowTimescaleFormatStyle(), DefaultGetMasterTimescaleFormatStyle());
            TimeLineGroup group = null;

            VisualStyle gvs = GetVisualStyle(ThemedArea.GroupRows);
            VisualStyle gvsHeader = GetVisualStyle(ThemedArea.RowHeader);
            int left;
            Rectangle bounds;
            foreach (TimescaleRowHeader header in rowHeaders)
            {
                // Rows starting below the client area are not drawn and lose their bounds; the
                // loop still runs to the end so that each of them is cleared.
                if (top > ClientRectangle.Bottom)
                    header.bounds = Rectangle.Empty;
                else if (header.Index >= firstVisibleHeader.Index)
                {
                    if (header.Type == RowType.Group)
                    {
                        group = groups[header.group.GroupIndex];
                        DrawRowsItemsGroups(g, ClientRectangle, top, header, format, prevLevelDrawn, visualStyles, gvs, group, gfs, clipRectangle);
                    }
                    else
                    {
                        // Record rows are indented by groupIndent per nesting level.
                        left = ClientRectangle.Left + (this.groupIndent * header.Level);
                        if (header.TimelineItem != null)
                            if (!header.Bounds.IsEmpty)
                                DrawRowsItemRecord(g, top, iniY, header, header.TimelineItem, prevLevelDrawn, format, visualStylesHeaders, gvsHeader, fs, clipRectangle);

                        bounds = new Rectangle(left, top, ClientRectangle.Width + left, rowHeight);
                        header.bounds = bounds;
                        DrawRowsItemsGridLines(g, ClientRectangle, header, top, header.Level, visualStyles, gfs, false);
                    }

                    // Each drawn row advances top by rowHeight minus one so neighboring rows share
                    // their border line.
                    top += (rowHeight - 1);
                    prevLevelDrawn = header;
                }
                else
                {
                    // A row above the first visible one can still own an item that spans several
                    // rows, counted as Bounds.Height divided by rowHeight minus one. With
                    // rowHeight 21, a header at index 3 with height 60 spans 3 rows, and 3 plus 3
                    // exceeds a first visible index of 5, so top is moved up by (5 - 3) * 20 = 40
                    // pixels for the draw and restored afterwards.
                    if (header.TimelineItem != null)
                        if (header.Index + header.Bounds.Height / (rowHeight - 1) > firstVisibleHeader.Index)
                        {
                            top -= (firstVisibleHeader.Index - header.Index) * (rowHeight - 1);
                            if (header.TimelineItem != null)
                                if (!header.Bounds.IsEmpty)
                                    DrawRowsItemRecord(g, top, iniY, header, header.TimelineItem, prevLevelDrawn, format, visualStylesHeaders, gvsHeader, gfs, clipRectangle);
                            top += (firstVisibleHeader.Index - header.Index) * (rowHeight - 1);
                        }
                    header.bounds = Rectangle.Empty;
                }
            }

            // When groups exist and the last drawn row is a record, a separator is drawn one pixel
            // below it, using the theme pen or the system dark control color.
            if (prevLevelDrawn != null && Groups.Count > 0 && prevLevelDrawn.Type == RowType.Record)
            {
                if (visualStyles)
                {
                    VisualStyle vs = GetVisualStyle(ThemedArea.GroupRows);
                    Pen gp = themePainter.GetPen(vs);
                    g.DrawLine(gp, ClientRectangle.Left, top + 1, ClientRectangle.Width, top + 1);
                    gp.Dispose();
                    gp = null;
                }
                else
                    g.DrawLine(SystemPens.ControlDark, ClientRectangle.Left, top + 1, ClientRectangle.Width, top + 1);
            }

            gfs.DisposeResources();
        }

        /// <summary>
        /// Paints the indent area of a row nested in groups and the vertical lines that mark each
        /// group level. The pen is the theme pen when visualStyles is set, black when overBuffer is
        /// set, and otherwise a dark variant of the style's gradient color or, if that is empty, of
        /// its back color.
        /// </summary>
        internal void DrawRowsItemsGridLines(Graphics g, Rectangle clientRectangle, TimescaleRowHeader header, int top, int level, bool visualStyles, TimeLineFormatStyle format, bool overBuffer)
        {
            Pen pen = null;
            VisualStyle vs = GetVisualStyle(ThemedArea.GroupRows);
            if (visualStyles)
                pen = themePainter.GetPen(vs);
            else if (overBuffer)
                pen = new Pen(Color.Black);
            else if (!format.BackColorGradient.IsEmpty)
                pen = new Pen(ControlPaint.Dark(format.BackColorGradient, 0f));
            else
                pen = new Pen(ControlPaint.Dark(format.BackColor, 0f));

            int dBottom;
            dBottom = top + rowHeight;

            // Indent width is level times groupIndent; level 3 with groupIndent 20 gives 60
            // pixels.
            int pxIndent = level * groupIndent;
            if (zi)
                pxIndent--;

            if (level > 0)
            {
                Rectangle r = new Rectangle(clientRectangle.Left, top, pxIndent, rowHeight);
                if (!visualStyles)
                {
                    Rectangle r1 = r;
                    r1.Width = clientRectangle.Width;
                    // The indent takes the style of the enclosing group at index level minus one,
                    // merged over the row format when that group's style is not empty.
                    TimeLineGroup group1 = groups[level - 1];
                    TimeLineFormatStyle fs1 = format;
                    if (!group1.FormatStyle.IsEmpty)
                        fs1 = fs1.Merge(group1.FormatStyle);

                    // The brush is built for the full row width while only the indent rectangle r
                    // is filled, so a gradient keeps the row's geometry instead of being squeezed
                    // into the indent.
                    Brush brush = fs1.GetBackgroundBrush(r1);
                    if (brush != null)
                        g.FillRectangle(brush, r);
                    if (fs1.BackgroundImage != null)
                    {
                        // A background image is laid out for the full row but clipped to the
                        // indent, and the previous clip region is put back afterwards.
                        Region gr = new Region(r);
                        Region save = g.Clip;
                        g.Clip = gr;
                        DrawBackgroundImage(g, r1, fs1.BackgroundImage, fs1.BackgroundImageDrawMode, r);
                        g.Clip = save;
                        gr.Dispose();
                        gr = null;
                    }

                    fs1.DisposeResources();
                }
                else
                {
                    Rectangle r1 = r;
                    r1.Width = clientRectangle.Width;
                    g.FillRectangle(themePainter.GetBackBrush(r1, vs), r);
                }

                // Inner level lines are drawn at each smaller multiple of groupIndent; for level 3
                // and groupIndent 20 they fall at 40 and 20, and the line at 60 is drawn below.
                for (int i = level - 1; i > 0; i--)
                {
                    int x = clientRectangle.Left + i * groupIndent;
                    g.DrawLine(pen, x, top, x, dBottom - 1);
                }
            }

            // The line at the full indent reaches top plus rowHeight, one pixel lower than the
            // inner level lines.
            if (level > 0)
                g.DrawLine(pen, clientRectangle.Left + pxIndent, top, clientRectangle.Left + pxIndent, dBottom);
            pen.Dispose();
        }

        #endregion 

        #region FormatConditions

        /// <summary>
        /// Hidden from the property grid; DrawScaleLines applies these conditions in collection
        /// order to every visible and dragged item on each paint.
        /// </summary>
        [BrowsableAttribute(false)]
        public TimeLineFormatConditionCollection FormatConditions
        {
            get
            {
                return this.formatConditions;
            }
        }

        #endregion 

        /// <summary>
        /// Returns a cached arrow image for each state and creates it on the first request, so the
        /// colors passed matter only on the first expanded call and the first collapsed call; later
        /// calls with other colors return the same images.
        /// </summary>
        internal Image GetArrow(Color backColor, Color foreColor, Color borderColor, bool expanded)
        {
            if (expanded)
            {
                if (expandedArrow == null)
                    expandedArrow = Janus.Windows._2007._HelperMethods.CreateExpandedArrow(backColor, foreColor, borderColor, true);

                return expandedArrow;
            }

            if (collapsedArrow == null)
                collapsedArrow = Janus.Windows._2007._HelperMethods.CreateArrow(backColor, foreColor, borderColor, true);

            return collapsedArrow;
        }
	}
}
