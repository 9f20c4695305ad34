/*
 * Checks the drawing of ObdelixTheme and ObdelixGradient by painting onto small bitmaps and
 * reading single pixels back. NewTheme builds each theme so that the colours its constructor sets
 * survive the Win32 failure that follows. ThemedBackground then paints the themed background for
 * the current ThemeIndex and samples one pixel. The gradient tests read the target bitmap, the
 * gradient's own GradientBitmap and GetAverageColor, and expect all three to agree.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Runtime.Serialization;
using ObroVik.Extensions;
using Xunit;

namespace ObroVik.Tests
{
    public class DrawingTests
    {
        /// <summary>
        /// A theme as its constructor leaves it here: the colours are set, then the Windows
        /// version check (kernel32) fails, as every Win32 call does on this machine.
        /// </summary>
        private static ObdelixTheme NewTheme()
        {
            // A plain new ObdelixTheme() gives back no object when the constructor throws; running
            // the constructor on this already allocated instance keeps the fields it set before
            // failing.
            var theme = (ObdelixTheme)FormatterServices.GetUninitializedObject(typeof(ObdelixTheme));
            // Reflection wraps the constructor's exception in TargetInvocationException, and
            // Win32.IsMissing must accept the inner one, so any other failure stops the test here.
            var e = Assert.Throws<TargetInvocationException>(() => typeof(ObdelixTheme).GetConstructor(Type.EmptyTypes).Invoke(theme, null));
            Assert.True(Win32.IsMissing(e.InnerException));
            return theme;
        }

        private static Color ThemedBackground(ObdelixTheme theme)
        {
            using (var bmp = new Bitmap(4, 4))
            using (var g = Graphics.FromImage(bmp))
            {
                theme.DrawBackGround(g, new Rectangle(0, 0, 4, 4), ObroVik.Extensions.DrawMode.drwThemed);
                return bmp.GetPixel(2, 2);
            }
        }

        [Fact]
        public void ThemeIndexSelectsThePaletteOfTheTheme()
        {
            ObdelixTheme theme = NewTheme();
            var colors = new OfficeColors();
            var expected = new (ThemeColorIndex, Color)[]
            {
                (ThemeColorIndex.Unknown, SystemColors.Control),
                (ThemeColorIndex.Classic, colors.clWndBackClassic),
                (ThemeColorIndex.Luna_Blue, colors.clWndBackBlue),
                (ThemeColorIndex.Luna_Olive, colors.clWndBackHomeStead),
                (ThemeColorIndex.Luna_Silver, colors.clWndBackMetallic),
                (ThemeColorIndex.Aero, colors.clWndBackAero),
                (ThemeColorIndex.Office2007_Blue, colors.clMSOWndBackBlueBegin),
                (ThemeColorIndex.Office2007_Silver, colors.clMSOWndBackSilverBegin),
                (ThemeColorIndex.Office2007_Black, colors.clMSOWndBackBlackBegin),
            };
            // One theme is reused for every index, so each assignment must replace the colours of
            // the one before; the Royale check below relies on that order. Pixels are compared
            // through ToArgb because GetPixel returns unnamed colours, which would not equal named
            // or system colours.
            foreach (var (index, color) in expected)
            {
                theme.ThemeIndex = index;
                Assert.Equal(color.ToArgb(), ThemedBackground(theme).ToArgb());
            }

            // Royale sets no colour: the previous theme's stay.
            theme.ThemeIndex = ThemeColorIndex.Luna_Olive;
            theme.ThemeIndex = ThemeColorIndex.Royale;
            Assert.Equal(colors.clWndBackHomeStead.ToArgb(), ThemedBackground(theme).ToArgb());
        }

        [Fact]
        public void ThemeDrawsGradientRowsAndGripDotsOnABitmap()
        {
            ObdelixTheme theme = NewTheme();
            using (var bmp = new Bitmap(10, 20))
            using (var g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                theme.DrawTransBackGround(g, 20, new Rectangle(0, 0, 10, 20), Color.Black, Color.FromArgb(200, 100, 0));
                // Row 0 holds the begin colour itself. The middle row of the 20-row area, row 10,
                // is expected halfway between black and (200, 100, 0), that is (100, 50, 0).
                Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(5, 0).ToArgb());
                Assert.Equal(Color.FromArgb(100, 50, 0).ToArgb(), bmp.GetPixel(5, 10).ToArgb());
            }

            Color shadow = Color.FromArgb(95, 95, 95);
            using (var bmp = new Bitmap(3, 26))
            using (var g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                theme.DrawDots(g, new Rectangle(0, 0, 3, 26), true, false);
                // Five dots four pixels apart, from row 3; each ends in a shadow pixel.
                for (int dot = 0; dot < 5; dot++)
                    Assert.Equal(shadow.ToArgb(), bmp.GetPixel(2, 3 + dot * 4 + 2).ToArgb());
                // Row 25 is where a sixth dot's shadow would land (3 + 5 × 4 + 2), so white here
                // caps the count at five.
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(2, 25).ToArgb());
            }

            // The header and button images come from the theme bitmap; white is their transparent colour.
            Assert.Equal(new Size(204, 103), theme.OBDELIXThemeBitmap.Size);
            Assert.Equal(0, theme.OBDELIXThemeBitmapT.GetPixel(0, 0).A);
        }

        [Fact]
        public void GradientRunsFromTheBeginToTheEndColourTopToBottom()
        {
            var gradient = new ObdelixGradient { BeginColor = Color.Red, EndColor = Color.Blue };
            using (var bmp = new Bitmap(20, 255))
            using (var g = Graphics.FromImage(bmp))
            {
                gradient.DrawGradient(g, new Rectangle(0, 0, 20, 255));
                Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(10, 0).ToArgb());
                // Over 255 rows from red to blue, row n is expected as (255 - n, 0, n): row 128
                // gives (127, 0, 128) and the last row, 254, gives (1, 0, 254), so the end colour
                // itself is not reached inside the area.
                Assert.Equal(Color.FromArgb(127, 0, 128).ToArgb(), bmp.GetPixel(10, 128).ToArgb());
                Assert.Equal(Color.FromArgb(1, 0, 254).ToArgb(), bmp.GetPixel(10, 254).ToArgb());
                // GradientBitmap keeps the pixels just painted. Both sides come from GetPixel, so
                // plain Color equality is enough here.
                Assert.Equal(bmp.GetPixel(10, 128), gradient.GradientBitmap.GetPixel(10, 128));

                gradient.Direction = ObdelixGradientDirection.gdReverse;
                gradient.DrawGradient(g, new Rectangle(0, 0, 20, 255));
                Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(10, 0).ToArgb());
            }

            // The colour at a point runs as painted, from the begin colour at the top; below the area it is the end colour.
            var area = new Rectangle(0, 0, 10, 100);
            Assert.Equal(Color.Red.ToArgb(), gradient.GetAverageColor(area, new Point(0, 0), Color.Red, Color.Blue).ToArgb());
            Assert.Equal(Color.FromArgb(127, 0, 128).ToArgb(), gradient.GetAverageColor(area, new Point(0, 50), Color.Red, Color.Blue).ToArgb());
            // Compared as whole Color values, not through ToArgb, so the end colour must come back
            // as the named Color.Blue passed in. The point y = 100 lies just below the 100-row
            // area.
            Assert.Equal(Color.Blue, gradient.GetAverageColor(area, new Point(0, 100), Color.Red, Color.Blue));
        }

        [Fact]
        public void OnlyTheTopToBottomStyleDraws()
        {
            var gradient = new ObdelixGradient { BeginColor = Color.Red, EndColor = Color.Blue, DrawStyle = ObdelixGradientStyle.gtLeftToRight };
            using (var bmp = new Bitmap(20, 20))
            using (var g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                gradient.DrawGradient(g, new Rectangle(0, 0, 20, 20));
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(10, 10).ToArgb());
                // The target stays white and GradientBitmap stays transparent at the same point,
                // so this style paints neither.
                Assert.Equal(0, gradient.GradientBitmap.GetPixel(10, 10).A);
            }
        }
    }
}
