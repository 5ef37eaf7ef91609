/*
 * Static helpers for designer buttons. A factory turns a design mode into a concrete ButtonAI, and
 * a converter copies button state into a ButtonLayoutInfo. Image helpers render a button offscreen
 * into a bitmap or shrink an image to a maximum width. CloneButton copies public read/write
 * properties onto a fresh instance by reflection.
 */
using System.Drawing.Drawing2D;
using System.Reflection;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using Gallanex.AI;

namespace CustomAIControls
{
    internal class ButtonHelpers
    {
        public static ButtonAI CreateButtonFromType(Enumerators.AiDesignMode mode)
        {
            switch (mode)
            {
                case Enumerators.AiDesignMode.ButtonMode: 
                    return new ButtonButton();
                case Enumerators.AiDesignMode.EventMode: 
                    return new ButtonEvent();
               // Every mode other than the two listed, ToolbarMode included, produces a
               // ButtonButton, so this factory never returns a ButtonToolbar.
               default: 
                   return new ButtonButton();
            }
        }


        /// <summary>
        /// ButtonName is taken from the visible Text rather than the ButtonName property.
        /// EventName, EventType and EntityName are not carried over. A null btn throws
        /// NullReferenceException.
        /// </summary>
        public static ButtonLayoutInfo CreateLayoutInfoFromButton(ButtonAI btn)
        {
            return new ButtonLayoutInfo
            {
                ButtonName = btn.Text,
                Width = btn.Width,
                Height = btn.Height,
                ACTCodeSnippet = btn.ACTCodeSnippet,
                OriginalPrompt = btn.OriginalPrompt,
                ACTField = btn.ACTField,
                AIEnabled = btn.AIEnabled,
                ButtonImage = btn.ImageOptions.Image
            };
        }

        /// <summary>
        /// Copies the source's look onto a throwaway SimpleButton, creates its handle so
        /// DrawToBitmap can paint, draws it into a bitmap of the same size and then disposes it.
        /// Returns null for a null source, and the caller owns the returned bitmap.
        /// </summary>
        public static Bitmap CreatePreviewImage(DevExpress.XtraEditors.SimpleButton sourceButton)
        {
            if (sourceButton == null) return null;

            // Create a detached copy of the button with same Text, Size, Appearance
            var previewBtn = new DevExpress.XtraEditors.SimpleButton();
            previewBtn.Text = sourceButton.Text;
            previewBtn.Size = sourceButton.Size;
            previewBtn.ImageOptions.Image = sourceButton.ImageOptions.Image;
            previewBtn.Appearance.Assign(sourceButton.Appearance);
            previewBtn.LookAndFeel.Assign(sourceButton.LookAndFeel);
            previewBtn.Enabled = true;
            previewBtn.TabStop = false;


            // The source's back colour is set explicitly with its use flag switched on, so the
            // preview paints that colour whatever the copied option flags say.
            previewBtn.Appearance.BackColor = sourceButton.Appearance.BackColor;
            previewBtn.Appearance.Options.UseBackColor = true;

            // A zero width or height makes the Bitmap constructor throw ArgumentException.
            Bitmap bitmap = new Bitmap(previewBtn.Width, previewBtn.Height);
            previewBtn.CreateControl();
            previewBtn.DrawToBitmap(bitmap, new Rectangle(Point.Empty, previewBtn.Size));
            previewBtn.Dispose();

            return bitmap;
        }


        // Resize an image to a given maxWidth, keeping aspect ratio
        public static Bitmap ResizeImage(System.Drawing.Image source, int maxWidth)
        {
            if (source == null) return null;

            // Images are never enlarged, and even an image that is small enough comes back as a
            // new copy, so the caller always gets a bitmap to dispose.
            if (source.Width <= maxWidth)
            {
                // Already small enough
                return new Bitmap(source);
            }

            double ratio = (double)maxWidth / source.Width;
            int newWidth = maxWidth;
            // Example: 400x300 with maxWidth 100 gives a ratio of 0.25 and a height of 75. The
            // cast truncates, so 1000x3 gives 0.3, which becomes 0, and the Bitmap constructor
            // then throws.
            int newHeight = (int)(source.Height * ratio);

            Bitmap resized = new Bitmap(newWidth, newHeight);
            using (Graphics g = Graphics.FromImage(resized))
            {
                // These three high-quality settings trade speed for smoother edges when scaling
                // down.
                g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                g.SmoothingMode = SmoothingMode.HighQuality;
                g.PixelOffsetMode = PixelOffsetMode.HighQuality;
                g.DrawImage(source, 0, 0, newWidth, newHeight);
            }
            return resized;
        }

        public static ButtonAI CloneButton(ButtonAI source)
        {
            // With T fixed to ButtonAI, a ButtonEvent or ButtonReport source yields a plain
            // ButtonAI, and only properties visible on ButtonAI are copied.
            return CloneButton<ButtonAI>(source);
        }


        public static T CloneButton<T>(T source) where T : Control, new()


        {
            if (source == null) return null;
            T newBtn = new T();
            // Copy all public read/write properties
            var props = typeof(T).GetProperties();
            foreach (var prop in props)
            {
                // Skip read-only / write-only props
                if (!prop.CanRead || !prop.CanWrite) continue;
                // Avoid copying certain props if needed
                if (prop.Name == "Parent" || prop.Name == "Controls") continue;

                // Each copy is wrapped on its own so a failing getter or setter, such as an
                // indexed property that throws on GetValue, only skips that one property.
                try
                {
                    var val = prop.GetValue(source);
                    prop.SetValue(newBtn, val);
                }
                catch
                {
                    // Some properties might fail to copy
                }
            }
            return newBtn;
        }


    }
}
