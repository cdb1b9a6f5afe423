/*
 * Holds one line of header text with its own bounds and appearance, measures it with
 * Graphics.MeasureString and draws it through the appearance. Every font size change replaces the
 * Font and keeps its family, style, unit and character set. HeaderPrintInfo resets sizes with
 * SetFontSize, scales them with MultipleFontSize, then measures and positions each line.
 */
using System.Drawing;

using DevExpress.Utils;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraScheduler.Printing { 
	public class HeaderTextInfo { 
		static readonly AppearanceObject defaultAppearance;
		string text;
		Rectangle bounds;
   		AppearanceObject appearance;
  		
		/// <summary>
		/// Shared template: black text in the default appearance font.
		/// </summary>
		static HeaderTextInfo() {
			defaultAppearance = new AppearanceObject();
			defaultAppearance.ForeColor = Color.Black;
			defaultAppearance.Font = AppearanceObject.DefaultFont;
		}

		public HeaderTextInfo() : this(string.Empty, Rectangle.Empty) {}
		public HeaderTextInfo(string text) : this(text, Rectangle.Empty) {}
		public HeaderTextInfo(string text, Rectangle bounds) : this(text, bounds, null) {	}
	    public HeaderTextInfo(string text, Rectangle bounds, AppearanceObject textAppearance) {
			// The default is cloned so each instance can change its font without altering the
			// shared template; an appearance that is passed in is used as it is.
			if(textAppearance == null)
				textAppearance = (AppearanceObject) defaultAppearance.Clone();
			
			appearance = textAppearance;
			this.bounds = bounds;
			this.text = text;
		}

		public string Text { 
			get { return text; }
			set { text = value; }
		}

		public Rectangle Bounds {
			get { return bounds; } 
			set { bounds = value; }
		}

        public AppearanceObject TextAppearance {
    		get { return appearance; }
            set { appearance = value; }
		}

   		public void Draw(GraphicsCache cache) {
            	TextAppearance.DrawString(cache, text, bounds);
		}

     	public void SetFontSize(float emSize) { 
			Font f = new Font(TextAppearance.Font.FontFamily, emSize, TextAppearance.Font.Style, TextAppearance.Font.Unit, TextAppearance.Font.GdiCharSet);
            TextAppearance.Font = f;
		} 

        /// <summary>
        /// Multiplies the current size, so repeated calls compound: 10 scaled by 2 twice gives 40.
        /// </summary>
        public void MultipleFontSize(float coef) {
    		float emSize = this.TextAppearance.Font.Size * coef;
	    	SetFontSize(emSize);
		}

		public SizeF CalcTextSize(Graphics gr) { 
			return gr.MeasureString(Text, TextAppearance.Font); 
		}
	}
}
