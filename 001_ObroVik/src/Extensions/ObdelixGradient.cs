using System;
using System.Drawing;

namespace ObroVik.Extensions
{
	/// <summary>
	/// Internal gradient class
	/// Used for drawing gradient.
	/// </summary>
	internal class ObdelixGradient
	{
		private Bitmap fBitmap;

		/// <summary>
		/// One colour per step 0..255; this is filled only for the top-to-bottom style.
		/// </summary>
		Color[] fColorTable = new Color[256];

		/// <summary>
		/// A zero-size rectangle here means the cached bitmap is out of date and is rebuilt on the
		/// next draw.
		/// </summary>
		Rectangle fOldRect;
		 ObdelixGradientStyle fGradientStyle;
		 ObdelixGradientDirection fDirection;
		Color fBeginColor;
		Color fEndColor;

		/// <summary>
		/// Initializes a new instance of the ObdelixGradient class.
		/// </summary>
		public ObdelixGradient()
		{
			
			this.fBeginColor = SystemColors.Control;
			this.fEndColor = SystemColors.Control;
			
			fGradientStyle = ObdelixGradientStyle.gtTopToBottom;
			this.fDirection = ObdelixGradientDirection.gdNormal;
			this.fOldRect = new Rectangle(0,0,0,0);
			this.CalculateColorTable();
		}



		/// <summary>
		/// Releases the resources used by the ObdelixGradient.
		/// </summary>
		public void Dispose()
		{
			if(fBitmap != null)
				fBitmap.Dispose();
		}


		internal Bitmap GradientBitmap
		{
			get
			{
				return fBitmap;
			}
		}
		/// <summary>
		/// gets/sets the gradient style.
		/// </summary>
		internal ObdelixGradientStyle DrawStyle
		{
			get
			{
				return fGradientStyle;
			}
			set
			{
				if (!(fGradientStyle == value))
				{
					fGradientStyle = value;
					this.fOldRect = new Rectangle(0,0,0,0);
					this.CalculateColorTable();
				}
			}
		}
		/// <summary>
		/// gets/sets the gradient direction.
		/// </summary>
		internal ObdelixGradientDirection Direction
		{
			get
			{
				return this.fDirection;
			}
			set
			{
				if (fDirection != value)
				{
					fDirection = value;
					this.fOldRect = new Rectangle(0,0,0,0);
					this.CalculateColorTable();
				}
			}
		}
		/// <summary>
		/// gets/sets the start gradient color for this gradient.
		/// </summary>
		public Color BeginColor
		{
			get
			{
				return this.fBeginColor;
			}
			set
			{
				if (fBeginColor != value)
				{
					this.fBeginColor = value;
					this.CalculateColorTable();
				}
				// Resets the cached size even when the colour is unchanged, so the next draw
				// recreates the bitmap.
				this.fOldRect = new Rectangle(0,0,0,0);
			}
		}
		/// <summary>
		/// gets/sets the end gradient color for this gradient.
		/// </summary>
		public Color EndColor
		{
			get
			{
				return this.fEndColor;
			}
			set
			{
				if (this.fEndColor != value)
				{
					fEndColor = value;
					this.CalculateColorTable();
				}
				this.fOldRect = new Rectangle(0,0,0,0);
			}
		}

		/// <summary>
		/// internal method to get average color for gradient.
		/// </summary>
		/// <param name="GradientRect">Gradient inside rectangle.</param>
		/// <param name="NeedPoint">Average color point.</param>
		/// <param name="ABeginColor">Start gradient color.</param>
		/// <param name="AEndColor">End gradient color.</param>

		public Color GetAverageColor(Rectangle GradientRect,
			Point NeedPoint, Color ABeginColor, Color AEndColor)
		{
			 Color Result =Color.Empty;
			 Color S = Color.Empty;
			 Color E = Color.Empty;

			// Points at or below the bottom edge get the end colour; points above it for styles
			// other than top-to-bottom return Color.Empty.
			if (NeedPoint.Y < GradientRect.Height)
			{
				if (fGradientStyle == ObdelixGradientStyle.gtTopToBottom)
				{
					// Interpolates from the begin colour at the top toward the end colour, as the
					// colour table runs.
					E = ABeginColor;
					S =AEndColor;
					// Scales Y into the range 0..255, for example Y 50 in height 100 gives 127.5,
					// which rounds to 128.
					int y = Convert.ToInt32((double) (((double) (NeedPoint.Y * 0xff)) / ((double) GradientRect.Height)));

					int startRed = E.R;
					int startGreen = E.G;
					int startBlue = E.B;

					int workColorRed = startRed;
					int workColorGreen = startGreen;
					int workColorBlue = startBlue;

					int dr = S.R - workColorRed;
					int dg = S.G - workColorGreen;
					int db = S.B - workColorBlue;
					for (int I = 0; I <= 0xff; I++)
					{
						startRed = workColorRed + Convert.ToInt32((double) (((double) (dr / 255d)) * I));
						startGreen = workColorGreen + Convert.ToInt32((double) ((double) ((dg / 255d)) * I));
						startBlue = workColorBlue + Convert.ToInt32((double) (((double) (db / 255d)) * I));
						if (y == I)
						{
							Result = Color.FromArgb(startRed, startGreen, startBlue);
							break;
						}
					}
				}
			}
			else
			{
				 Result = AEndColor;
			}
			return Result;
		}

		/// <summary>
		/// Calculate a color table for future using. 
		/// </summary>
		protected void CalculateColorTable()
		{
			Color BeginColorTmp = Color.Empty;
			Color EndColorTmp = Color.Empty;
			// The reverse direction swaps the two colours, so the whole table is built backwards.
			if (fDirection == ObdelixGradientDirection.gdNormal)
			{
				BeginColorTmp = fBeginColor;
				EndColorTmp = fEndColor;
			}
			else
			{
			 BeginColorTmp = fEndColor;
			 EndColorTmp = fBeginColor;
			}
			
			int Start_Red = BeginColorTmp.R;
			int Start_Green = BeginColorTmp.G;
			int Start_Blue = BeginColorTmp.B;

			int Work_Color_Red = Start_Red;
			int Work_Color_Green = Start_Green;
			int Work_Color_Blue = Start_Blue;

			int Delta_Red = EndColorTmp.R - Work_Color_Red;
			int Delta_Green = EndColorTmp.G - Work_Color_Green;
			int Delta_Blue = EndColorTmp.B - Work_Color_Blue;

			if (fGradientStyle == ObdelixGradientStyle.gtTopToBottom)
			{
				for (int I= 0; I <= 0xff; I++)
				{
					fColorTable[I] = Color.FromArgb(Start_Red, Start_Green, Start_Blue);

					// Example: a red delta of 255 at I = 128 gives start red + 128.
					Start_Red = Work_Color_Red + Convert.ToInt32((double) (((double) (Delta_Red / 255d)) * I));
					Start_Green = Work_Color_Green + Convert.ToInt32((double) ((double) ((Delta_Green / 255d)) * I));
					Start_Blue = Work_Color_Blue + Convert.ToInt32((double) (((double) (Delta_Blue / 255d)) * I));
				}
			}
		}

		/// <summary>
		/// Internal method to draw gradient in Graphic object
		/// </summary>
		/// <param name="g">A Graphic.</param>
		/// <param name="X">Gradient XLocation.</param>
		/// <param name="Y">Gradient YLocation.</param>
		/// <param name="Width">Gradient Width.</param>
		/// <param name="Height">Gradient Height.</param>
		protected void InternalDrawGradient(Graphics g , int X , int Y, int Width, int Height)
		{

			double H  = (double) Width / 255;
			double V  = (double) Height / 255;

			// Each band is one pixel taller than height/255, so rounding leaves no gaps between
			// bands.
			int  vStepSize =  Convert.ToInt32(V)+1;
			int  hStepSize =  Convert.ToInt32(H)+1;

			Rectangle ZoneRect = new Rectangle(X, Y, Width, Height);
			int CurrH = X;
			int CurrV = Y;

			// The ellipse style draws nothing.
			if (fGradientStyle == ObdelixGradientStyle.gtEllipse)
			{
				return ;
			}

			if (fGradientStyle == ObdelixGradientStyle.gtVerticalToCenter ||
				fGradientStyle == ObdelixGradientStyle.gtHorizontalToCenter ||
				fGradientStyle == ObdelixGradientStyle.gtLeftToRight ||
				fGradientStyle == ObdelixGradientStyle.gtTopToBottom ||
				fGradientStyle == ObdelixGradientStyle.gtCornerTopLeft ||
				fGradientStyle == ObdelixGradientStyle.gtCornerTopRight ||
				fGradientStyle == ObdelixGradientStyle.gtCornerBottomRight ||
				fGradientStyle == ObdelixGradientStyle.gtCornerBottomLeft)
			{
				// Of the listed styles, only top-to-bottom paints anything here.
				if (fGradientStyle == ObdelixGradientStyle.gtTopToBottom)
				{
					SolidBrush sb = new SolidBrush(Color.Empty);
					try
					{
						for (int I = 0; I <= 0xff; I++)
						{
							sb.Color = fColorTable[I];
							ZoneRect.Y = CurrV;
							// Height is given as CurrV plus the step, not the step alone, so bands
							// overlap downward and each later band paints over the earlier ones.
							ZoneRect.Height = CurrV + vStepSize;
							g.FillRectangle(sb, ZoneRect);
							CurrV = Convert.ToInt32(V * I);// convert to int is slow operation, but must be used for remove difference.
						}
					}
					finally
					{
						sb.Dispose();
					}
				}
			}
		}
		
		/// <summary>
		/// Internal method to draw gradient in Graphic object
		/// </summary>
		/// <param name="graphics">A Graphic.</param>
		/// <param name="ARect">Gradient rectangle.</param>
		internal void DrawGradient(Graphics graphics,  Rectangle ARect)
		{
			int CurrentRectW = ARect.Right-ARect.Left;
			int CurrentRectH = ARect.Bottom-ARect.Top;
			int OldRectW = fOldRect.Right - fOldRect.Left;
			int OldRectH = fOldRect.Bottom - fOldRect.Top;

			// Reuses the bitmap while the size is unchanged and always repaints it; a new size
			// disposes the old bitmap and allocates a new one.
			if ((CurrentRectW != OldRectW || CurrentRectH != OldRectH))
			{
				if (fBitmap != null)
					fBitmap.Dispose();
				fBitmap = new Bitmap(CurrentRectW, CurrentRectH);
			}
			
			Graphics g = Graphics.FromImage(fBitmap);
			fOldRect = ARect;
			InternalDrawGradient(g, 0, 0, CurrentRectW, CurrentRectH);
			// A null target only refreshes the cached bitmap that GradientBitmap returns.
			if( graphics != null )
			{
				graphics.DrawImage(fBitmap, ARect);
			}
			g.Dispose();
		}
	}
}
