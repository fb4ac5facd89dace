/*
 * Reduces an image to a normalised 64-bin colour histogram and scores two images by histogram
 * intersection.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace HistogramHelper
{
    public class HistogramInCluster
    {
        /// <summary>
        /// Levels kept per colour channel; the histogram has LEVELS^3 bins.
        /// </summary>
        private const int LEVELS = 4;
        internal const int FULL_SIMILARITY = 100000;
        public readonly string path;
        private double[] histogram = new double[LEVELS * LEVELS * LEVELS];

        public int ClId { get; set; }

        public HistogramInCluster(string path)
        {
            this.path = path;
            using (Bitmap bitmap = new Bitmap(path))
            {
                Rectangle rect = new Rectangle(0, 0, bitmap.Width, bitmap.Height);
                BitmapData data = bitmap.LockBits(rect, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
                int[] pixels = new int[bitmap.Width * bitmap.Height];
                try
                {
                    for (int y = 0; y < bitmap.Height; y++)
                    {
                        // Rows are copied one at a time because Stride can exceed Width * 4 when
                        // rows are padded, and each row lands at y * Width so that pixels holds
                        // the image without gaps.
                        Marshal.Copy(IntPtr.Add(data.Scan0, y * data.Stride), pixels, y * bitmap.Width, bitmap.Width);
                    }
                }
                finally
                {
                    bitmap.UnlockBits(data);
                }

                foreach (int argb in pixels)
                {
                    // Each channel is quantised to 0..3 and alpha is ignored. For example, 200 * 4
                    // / 256 = 3 and 20 * 4 / 256 = 0, so (200,20,20) falls in bin (3*4+0)*4+0 =
                    // 48.
                    int r = ((argb >> 16) & 0xFF) * LEVELS / 256;
                    int g = ((argb >> 8) & 0xFF) * LEVELS / 256;
                    int b = (argb & 0xFF) * LEVELS / 256;
                    // Adding 1 / pixel count per pixel makes the bins sum to 1, so images of
                    // different sizes compare directly.
                    histogram[(r * LEVELS + g) * LEVELS + b] += 1.0 / pixels.Length;
                }
            }
        }

        /// <summary>
        /// Similarity is the intersection of the two normalised histograms on a 0..100000 scale
        /// (100000 = same colour distribution).
        /// </summary>
        public bool IsSimilarityLessThan(HistogramInCluster other, double threshold)
        {
            double common = 0;
            for (int i = 0; i < histogram.Length; i++)
            {
                common += Math.Min(histogram[i], other.histogram[i]);
            }
            // The intersection lies in 0..1. An all-red image against a half red, half blue one
            // shares 0.5 in bin 48, which gives 50000. Rounding absorbs the small error from
            // summing many 1/n fractions.
            return Math.Round(common * FULL_SIMILARITY) < threshold;
        }
    }
}
