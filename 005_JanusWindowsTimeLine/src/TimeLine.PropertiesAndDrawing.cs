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
                return ads;
			}
			set 
			{
				if(!Enum.IsDefined(typeof(GroupMode), value))
					throw new InvalidEnumArgumentException();
                if (value == GroupMode.Multiple)
                    value = GroupMode.Expanded;
                if (this.ads != value)
                {
                    this.ads = value;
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

        public override Cursor Cursor
        {
            get
            {
                if (adc && acz != ItemDragType.None)
                    return Cursors.SizeWE;

                if (this.yp != AllowItemDrag.None)
                {
                    Point mousePosition = this.PointToClient(Cursor.Position);
                    TimeLineItem item = GetItemAt(mousePosition.X, mousePosition.Y);
                    if (item != null)
                    {
                        Rectangle itemRectangle = item.Bounds;
                        if (itemRectangle.Width < 10)
                            itemRectangle.Width = 10;
                        if (itemRectangle.Contains(mousePosition.X, mousePosition.Y) && ((yp & AllowItemDrag.Resize) != 0))
                        {
                            if (mousePosition.X >= itemRectangle.Right - 5)
                                return Cursors.SizeWE;
                            else if (mousePosition.X <= itemRectangle.X + 5)
                                return Cursors.SizeWE;
                        }

                        if ((yp & AllowItemDrag.Move) != 0)
                            return Cursors.SizeAll;                        
                    }
                }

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
				return this.adt;
			}
			set
			{
				if(!Enum.IsDefined(typeof(BackgroundImageDrawMode), value))
					throw new InvalidEnumArgumentException();

				if(value == BackgroundImageDrawMode.Empty)
					throw new InvalidOperationException(TimeLineStringsResources.EmptyValueNotSupported); 

				if(value != this.adt)
				{
					this.adt = value;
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
				return this.adu;
			}
			set
			{
				if(this.adu != value)
				{
					this.adu = value;
					this.Invalidate();
				}
			}
		}
		public bool ShouldSerializeWorkStartTime()
		{
			return !this.adu.Equals(new TimeSpan(8, 0, 0));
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
				return this.adv;
			}
			set
			{
				if(this.adv != value)
				{
					this.adv = value;

					this.Invalidate();
				}
			}
		}

		public bool ShouldSerializeWorkEndTime()
		{
			return !this.adv.Equals(new TimeSpan(17, 0, 0));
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
				return this.adw;
			}
			set
			{
				if(this.adw != value)
				{
					if(value == Janus.Windows.TimeLine.DayOfWeek.Empty)
						throw new ArgumentException();

					this.adw = value;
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
				return this.adx;
			}
		}
		public bool ShouldSerializeSelectedFormatStyle()
		{
			return this.adx.ShouldSerialize();
		}
		public void ResetSelectedFormatStyle()
		{
			if(this.adx.ShouldSerialize())
			{
				this.adx.Reset();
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
                return this.ady;
            }
            set
            {
                if (this.ady != value)
                {
                    this.ady = value;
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
				return this.adz;
			}
		}
		public bool ShouldSerializeSelectedInactiveFormatStyle()
		{
			return this.adz.ShouldSerialize();
		}
		public void ResetSelectedInactiveFormatStyle()
		{
			if(this.adz.ShouldSerialize())
			{
				this.adz.Reset();
				this.Invalidate();
			}
		}

		#endregion 

		#region ** Format Style **

		#region ItemsFormatStyle

		[DescriptionAttribute("The TimeLineFormatStyle object used to draw the items objects in the TimeLine control."), TypeConverter(typeof(ExpandableObjectConverter)), CategoryAttribute("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeLineFormatStyle ItemsFormatStyle
		{
			get
			{
				return this.aea;
			}
		}

		#endregion

		#region BackgroundFormatStyle

		[DescriptionAttribute("The TimeLineFormatStyle object used to draw the background of the TimeLine control."), TypeConverter(typeof(ExpandableObjectConverter)), CategoryAttribute("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeLineFormatStyle BackgroundFormatStyle
		{
			get
			{
				return this.aeb;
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
				return this.aec;
			}
		}

		#endregion

		#region ShouldSerialize, Reset - ItemsFormatStyle

		public bool ShouldSerializeItemsFormatStyle()
		{
			return this.aea.ShouldSerialize();
		}
		public void ResetItemsFormatStyle()
		{
			if(this.aea.ShouldSerialize())
			{
				this.aea.Reset();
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
				return this.aed;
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
				return this.aee;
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
				return this.aef;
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
                return this.aeg;
            }
            set
            {
                if (this.aeg != value)
                {
                    if (this.ValidatingTimeScaleTiers(value))
                    {
                        this.aeg = value;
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
				return this.aeh;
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
				return this.aei;
			}
		}

		#endregion

		#region ShouldSerialize, Reset - UpperScaleTiersFormatStyle, LowerScaleTierFormatStyle

		public bool ShouldSerializeLowerScaleTierFormatStyle()
		{
			return this.aeh.ShouldSerialize();
		}
		public void ResetLowerScaleTierFormatStyle()
		{
			if(this.aeh.ShouldSerialize())
				this.aeh.Reset();
		}

		public bool ShouldSerializeUpperScaleTiersFormatStyle()
		{
			return  this.aei.ShouldSerialize();
		}
		public void ResetUpperScaleTiersFormatStyle()
		{
			if(this.aei.ShouldSerialize())
				this.aei.Reset();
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
            get { return this.aej; }
        }

        public bool ShouldSerializeItemsBarFormatStyle()
        {
            return this.aej.ShouldSerialize();
        }

        public void ResetItemsBarFormatStyle()
        {
            if (this.aej.ShouldSerialize())
            {
                this.aej.Reset();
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
				return this.aek;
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
				return this.ael;
			}
		}

		#region ShouldSerialize, Reset - GroupRowsFormatStyle

		public bool ShouldSerializeGroupRowsFormatStyle()
		{
			return this.ael.ShouldSerialize();
		}

		public void ResetGroupRowsFormatStyle()
		{
			if(this.ShouldSerializeGroupRowsFormatStyle())
			{
				this.ael.Reset();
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
				return this.aem;
			}
			set
			{								
				if(this.aem != value)
				{
					if(value < 14)
						throw new ArgumentOutOfRangeException(TimeLineStringsResources.TheValueIsTooSmall);

					this.aem = value;
					this.Invalidate();
				}
			}
		}

		#endregion 

		internal bool IsVisualStyle(ThemedArea area)
		{
			if (aco && (ThemedAreas & area) != 0)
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
				return this.aen;
			}
			set
			{
				if(!Enum.IsDefined(typeof(Appearance), value))
					throw new InvalidEnumArgumentException();

				if(this.aen != value)
				{
					this.aen = value;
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
				return this.aeo;
			}
			set
			{
				if(!Enum.IsDefined(typeof(ItemsLineStyle), value))
					throw new InvalidEnumArgumentException();

				if(this.aeo != value)
				{
					this.aeo = value;
					this.Invalidate();
				}
			}
		}

        #endregion

        #endregion

        #region Drawing

        private void DrawScaleLines(Graphics g, StringFormat format, Rectangle clipRectangle)
        {
            format.LineAlignment = StringAlignment.Far;
            // Prepare format styles to draw.
            TimeLineFormatStyle formatStyle = new TimeLineFormatStyle(aea, DefaultGetRowHeaderFormatStyle(), DefaultGetRowTimescaleFormatStyle(), DefaultGetMasterTimescaleFormatStyle());
            TimeLineFormatStyle itemBarFormatStyle = new TimeLineFormatStyle(ItemsBarFormatStyle, DefaultGetRowHeaderFormatStyle(), DefaultGetRowTimescaleFormatStyle(), DefaultGetMasterTimescaleFormatStyle());

            TimeLineFormatStyle fs;
            TimeLineFormatStyle ibfs;
            int itemHeaderWidth;
            Rectangle rect;
            TimeLineFormatStyle fs0, ibfs0;
            Rectangle ibr;
            TimeLineFormatStyle fs1, ibfs1;
            Rectangle cr = this.ClientRectangle;
            itemHeaderWidth = GetScrollableRectangle(cr.Left);

            // Draw items.
            foreach (TimeLineItem item in abx)
            {
                if (item.IsVisible)
                {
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

                        foreach (TimeLineFormatCondition fc in aer)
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

                        fs = fs0;
                        ibfs = ibfs0;

                        DrawScaleLinesItem(g, format, item, itemHeaderWidth, fs, ibfs, clipRectangle);
                        fs.DisposeResources();
                        ibfs.DisposeResources();
                    }
                }
            }

            // Draw items dragging.
            if (acy != null && acy.Count > 0)
            {
                foreach (TimeLineItem item in acy)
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

                        foreach (TimeLineFormatCondition fc in aer)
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

            format.LineAlignment = StringAlignment.Center;
            formatStyle.DisposeResources();
            itemBarFormatStyle.DisposeResources();
        }
        private void DrawItem(Graphics g, TimeLineItem item, TimeLineFormatStyle formatStyle, Rectangle clipRectangle)
        {
            Rectangle itemRectangle = item.Bounds;

            Brush br = formatStyle.GetBackgroundBrush(itemRectangle);
            if (br != null)
                g.FillRectangle(br, itemRectangle);

            if (formatStyle.BackgroundImage != null)
                DrawBackgroundImage(g, itemRectangle, formatStyle.BackgroundImage, formatStyle.BackgroundImageDrawMode, clipRectangle);
        }
        internal void DrawScaleLinesItem(Graphics g, StringFormat format, TimeLineItem item, int headerWidth, TimeLineFormatStyle format_style, TimeLineFormatStyle itembar_format_style, Rectangle clip)
        {
            Rectangle itemBounds = Janus.Windows._2007._HelperMethods.ConvertBounds(item.bounds);
            Rectangle itemBarBounds = itemBounds;

            if (item.Selected)
            {
                if (!this.ContainsFocus && ady != HideSelection.NoHighlight)
                {
                    if (this.ady == HideSelection.HighlightInactive)
                        format_style = format_style.Merge(adz);
                }
                else
                    format_style = format_style.Merge(adx);
            }

            #region Draw item background

            Rectangle itemBackgroundBounds = Janus.Windows._2007._HelperMethods.ConvertBounds(item.bounds);
            Brush backgroundBrush = format_style.GetBackgroundBrush(itemBackgroundBounds);
            Brush brush = format_style.GetForeBrush(this.ForeColor);

            if (backgroundBrush != null)
                g.FillRectangle(backgroundBrush, itemBackgroundBounds);

            if (format_style.BackgroundImage != null)
                DrawBackgroundImage(g, itemBackgroundBounds, format_style.BackgroundImage, format_style.BackgroundImageDrawMode, clip);

            #endregion

            #region Draw builtin duration bar

            if (item.ItemDuration > 0 && this.abz)
            {
                DrawItem(g, item, itembar_format_style, clip);
            }

            #endregion

            #region Draw item image

            Image itemImage = GetItemImage(item);
            if (itemImage != null)
            {
                Size imageSize = itemImage.Size;

                if (itemBarBounds.Left < headerWidth)
                {
                    itemBarBounds.Width -= (headerWidth - itemBarBounds.Left);
                    itemBarBounds.X = headerWidth;
                }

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

            if (this.aca)
            {
                if (item.IsForced && itemBounds.Width > 0)
                {
                    string durationText = GetDuration(item);

                    if (brush != null)
                    {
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

        private void DrawGridLines(Graphics g, Rectangle clipRectangle)
        {
            if (this.GridLines == GridLines.None)
                return;

            Pen gridLinesPen = new Pen(afe);

            bool visualStyles = IsVisualStyle(ThemedArea.GridLines);
            VisualStyle visualStyle = GetVisualStyle(ThemedArea.GridLines);
            if (visualStyles)
                gridLinesPen = acr.GetPen(visualStyle);

            if (this.GridLineStyle == GridLineStyle.Dot)
                gridLinesPen.DashStyle = DashStyle.Dot;

            if (this.GridLines == GridLines.Vertical || this.GridLines == GridLines.Both)
            {
                int x = (int)abt, y = clipRectangle.Top + GetHeaderHeight() + 1, height = clipRectangle.Bottom;

                while (x <= clipRectangle.Right)
                {
                    g.DrawLine(gridLinesPen, x, y, x, height);
                    x += ym;
                }
            }

            if (this.GridLines == GridLines.Horizontal || this.GridLines == GridLines.Both)
            {
                int x = clipRectangle.Left, y = GetHeaderHeight() + 1 + clipRectangle.Top, width = clipRectangle.Right;

                while (y <= clipRectangle.Bottom)
                {
                    g.DrawLine(gridLinesPen, x, y, width, y);
                    y += (abs - 1);
                }
            }

            gridLinesPen.Dispose();
            gridLinesPen = null;
        }

        private void DrawRowsItems(Graphics g, Rectangle clipRectangle, StringFormat format)
        {
            if (aas == null || aas.Count == 0)
                return; // Nothing to draw.

            int top = GetHeaderHeight() + ClientRectangle.Top + 1, iniY = top;

            TimescaleRowHeader prevLevelDrawn = null;
            bool visualStyles = IsVisualStyle(ThemedArea.GroupRows);
            bool visualStylesHeaders = IsVisualStyle(ThemedArea.RowHeader);
            TimeLineFormatStyle gfs = new TimeLineFormatStyle(ael, DefaultGetRowHeaderFormatStyle(), DefaultGetRowTimescaleFormatStyle(), DefaultGetMasterTimescaleFormatStyle());
            TimeLineFormatStyle fs = new TimeLineFormatStyle(aek, DefaultGetRowHeaderFormatStyle(), DefaultGetRowTimescaleFormatStyle(), DefaultGetMasterTimescaleFormatStyle());
            TimeLineGroup group = null;

            VisualStyle gvs = GetVisualStyle(ThemedArea.GroupRows);
            VisualStyle gvsHeader = GetVisualStyle(ThemedArea.RowHeader);
            int left;
            Rectangle bounds;
            foreach (TimescaleRowHeader header in aas)
            {
                if (top > ClientRectangle.Bottom)
                    header.bounds = Rectangle.Empty;
                else if (header.Index >= aep.Index)
                {
                    if (header.Type == RowType.Group)
                    {
                        group = ze[header.group.GroupIndex];
                        DrawRowsItemsGroups(g, ClientRectangle, top, header, format, prevLevelDrawn, visualStyles, gvs, group, gfs, clipRectangle);
                    }
                    else
                    {
                        left = ClientRectangle.Left + (this.aem * header.Level);
                        if (header.TimelineItem != null)
                            if (!header.Bounds.IsEmpty)
                                DrawRowsItemRecord(g, top, iniY, header, header.TimelineItem, prevLevelDrawn, format, visualStylesHeaders, gvsHeader, fs, clipRectangle);

                        bounds = new Rectangle(left, top, ClientRectangle.Width + left, abs);
                        header.bounds = bounds;
                        DrawRowsItemsGridLines(g, ClientRectangle, header, top, header.Level, visualStyles, gfs, false);
                    }

                    top += (abs - 1);
                    prevLevelDrawn = header;
                }
                else
                {
                    if (header.TimelineItem != null)
                        if (header.Index + header.Bounds.Height / (abs - 1) > aep.Index)
                        {
                            top -= (aep.Index - header.Index) * (abs - 1);
                            if (header.TimelineItem != null)
                                if (!header.Bounds.IsEmpty)
                                    DrawRowsItemRecord(g, top, iniY, header, header.TimelineItem, prevLevelDrawn, format, visualStylesHeaders, gvsHeader, gfs, clipRectangle);
                            top += (aep.Index - header.Index) * (abs - 1);
                        }
                    header.bounds = Rectangle.Empty;
                }
            }

            if (prevLevelDrawn != null && Groups.Count > 0 && prevLevelDrawn.Type == RowType.Record)
            {
                if (visualStyles)
                {
                    VisualStyle vs = GetVisualStyle(ThemedArea.GroupRows);
                    Pen gp = acr.GetPen(vs);
                    g.DrawLine(gp, ClientRectangle.Left, top + 1, ClientRectangle.Width, top + 1);
                    gp.Dispose();
                    gp = null;
                }
                else
                    g.DrawLine(SystemPens.ControlDark, ClientRectangle.Left, top + 1, ClientRectangle.Width, top + 1);
            }

            gfs.DisposeResources();
        }

        internal void DrawRowsItemsGridLines(Graphics g, Rectangle clientRectangle, TimescaleRowHeader header, int top, int level, bool visualStyles, TimeLineFormatStyle format, bool overBuffer)
        {
            Pen pen = null;
            VisualStyle vs = GetVisualStyle(ThemedArea.GroupRows);
            if (visualStyles)
                pen = acr.GetPen(vs);
            else if (overBuffer)
                pen = new Pen(Color.Black);
            else if (!format.BackColorGradient.IsEmpty)
                pen = new Pen(ControlPaint.Dark(format.BackColorGradient, 0f));
            else
                pen = new Pen(ControlPaint.Dark(format.BackColor, 0f));

            int dBottom;
            dBottom = top + abs;

            int pxIndent = level * aem;
            if (zi)
                pxIndent--;

            if (level > 0)
            {
                Rectangle r = new Rectangle(clientRectangle.Left, top, pxIndent, abs);
                if (!visualStyles)
                {
                    Rectangle r1 = r;
                    r1.Width = clientRectangle.Width;
                    TimeLineGroup group1 = ze[level - 1];
                    TimeLineFormatStyle fs1 = format;
                    if (!group1.FormatStyle.IsEmpty)
                        fs1 = fs1.Merge(group1.FormatStyle);

                    Brush brush = fs1.GetBackgroundBrush(r1);
                    if (brush != null)
                        g.FillRectangle(brush, r);
                    if (fs1.BackgroundImage != null)
                    {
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
                    g.FillRectangle(acr.GetBackBrush(r1, vs), r);
                }

                for (int i = level - 1; i > 0; i--)
                {
                    int x = clientRectangle.Left + i * aem;
                    g.DrawLine(pen, x, top, x, dBottom - 1);
                }
            }

            if (level > 0)
                g.DrawLine(pen, clientRectangle.Left + pxIndent, top, clientRectangle.Left + pxIndent, dBottom);
        }

        #endregion 

        #region FormatConditions

        [BrowsableAttribute(false)]
        public TimeLineFormatConditionCollection FormatConditions
        {
            get
            {
                return this.aer;
            }
        }

        #endregion 

        internal Image GetArrow(Color backColor, Color foreColor, Color borderColor, bool expanded)
        {
            if (expanded)
            {
                if (aes == null)
                    aes = Janus.Windows._2007._HelperMethods.CreateExpandedArrow(backColor, foreColor, borderColor, true);

                return aes;
            }

            if (aet == null)
                aet = Janus.Windows._2007._HelperMethods.CreateArrow(backColor, foreColor, borderColor, true);

            return aet;
        }
	}
}
