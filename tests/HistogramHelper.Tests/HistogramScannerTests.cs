/*
 * These xUnit tests draw small two-colour PNG images into a per-test temporary directory and load
 * them as HistogramInCluster objects. They check the count returned by ClusteringForHistogram and
 * the ClId each image receives. The cases cover separate colour families, the exact similarity
 * threshold, a border point reachable from two clusters, and cancellation.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using HistogramHelper;
using Xunit;

namespace HistogramHelper.Tests
{
    public class HistogramScannerTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so every test gets its own directory, which
        /// Dispose removes recursively.
        /// </summary>
        private readonly string dir = Path.Combine(Path.GetTempPath(), "hist-" + Guid.NewGuid().ToString("N"));

        public HistogramScannerTests()
        {
            Directory.CreateDirectory(dir);
        }

        public void Dispose()
        {
            Directory.Delete(dir, true);
        }

        // An image whose left part is `left` (given share of the width) and the rest `right`.
        private HistogramInCluster Image(string name, int width, Color left, Color right, double leftShare = 1.0)
        {
            string file = Path.Combine(dir, name + ".png");
            using (Bitmap bmp = new Bitmap(width, 20))
            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.Clear(right);
                // The left strip's width is truncated, so 40 * 0.7 gives 28 columns, and a share
                // of 1.0 paints the whole image in left.
                g.FillRectangle(new SolidBrush(left), 0, 0, (int)(width * leftShare), 20);
                bmp.Save(file);
            }
            return new HistogramInCluster(file);
        }

        private static int Cluster(HistogramScanner scanner)
        {
            BackgroundWorker worker = new BackgroundWorker { WorkerReportsProgress = true };
            // The worker is never started, so ClusteringForHistogram runs synchronously on the
            // test thread.
            return scanner.ClusteringForHistogram(worker);
        }

        [Fact]
        public void ImagesOfTwoColourFamiliesFormTwoClustersAndTheOddOneIsNoise()
        {
            HistogramInCluster[] hists =
            {
                Image("red1", 40, Color.FromArgb(200, 20, 20), Color.FromArgb(250, 40, 30), 0.7),
                Image("blue1", 40, Color.FromArgb(20, 20, 220), Color.FromArgb(10, 50, 200), 0.5),
                Image("red2", 90, Color.FromArgb(230, 10, 40), Color.FromArgb(210, 30, 20), 0.4),
                Image("green", 30, Color.FromArgb(20, 200, 20), Color.Yellow),
                Image("blue2", 60, Color.FromArgb(30, 40, 250), Color.FromArgb(0, 0, 180), 0.9),
            };
            HistogramScanner scanner = new HistogramScanner(hists, 0.8);

            // Every red shade here quantises to bin 48, so red1 and red2 match fully. Blue1 is all
            // bin 3, and blue2 has 54 of 60 columns in bin 3, which gives 0.9 against a minimum of
            // 0.8. Green shares no bin with any other image, so it is noise. The ids follow the
            // order in which clusters are first met.
            Assert.Equal(2, Cluster(scanner));
            int[] ids = scanner.ClustersForHistogram.Select(h => h.ClId).ToArray();
            Assert.Equal(new[] { 1, 2, 1, HistogramScanner.NOISE, 2 }, ids);
        }

        // A~B (half shared) and B~C, A not similar to C: at exactly the threshold the chain is one
        // cluster; just above it every image is noise.
        [Theory]
        [InlineData(0.5, 1, new[] { 1, 1, 1 })]
        [InlineData(0.51, 0, new[] { -1, -1, -1 })]
        public void ChainJoinsIntoOneClusterAtTheThreshold(double minSimilarity, int count, int[] ids)
        {
            HistogramInCluster[] hists =
            {
                Image("a", 40, Color.Red, Color.Red),
                Image("b", 40, Color.Red, Color.Blue, 0.5),
                Image("c", 40, Color.Blue, Color.Blue),
            };
            HistogramScanner scanner = new HistogramScanner(hists, minSimilarity);

            // A and b share 0.5 in bin 48, and b and c share 0.5 in bin 3, while a and c share
            // nothing. At 0.5, c therefore joins a only through b.
            Assert.Equal(count, Cluster(scanner));
            Assert.Equal(ids, scanner.ClustersForHistogram.Select(h => h.ClId).ToArray());
        }

        // R/G is core of cluster 1 (minPoints 4); R/B is its border point, also similar to the
        // later core B/M: it stays in cluster 1.
        [Fact]
        public void BorderPointOfAnEarlierClusterKeepsItsId()
        {
            Color r = Color.Red, g = Color.Lime, b = Color.Blue, m = Color.Magenta;
            HistogramInCluster[] hists =
            {
                Image("rg", 40, r, g, 0.5), Image("rb", 40, r, b, 0.5), Image("gy", 40, g, Color.Yellow, 0.5),
                Image("gc", 40, g, Color.Cyan, 0.5), Image("bm", 40, b, m, 0.5), Image("m", 40, m, m),
                Image("mk", 40, m, Color.Black, 0.5),
            };
            HistogramScanner scanner = new HistogramScanner(hists, 0.5, 4);

            // Counting each image with itself, rg is similar to rb, gy and gc (four images), and
            // bm is similar to rb, m and mk (four images). Rb has only three, so it is a border
            // point of both clusters.
            Assert.Equal(2, Cluster(scanner));
            Assert.Equal(new[] { 1, 1, 1, 1, 2, 2, 2 }, scanner.ClustersForHistogram.Select(h => h.ClId).ToArray());
        }

        // Cancelled before it starts: no image is labelled, so unrelated images share no id.
        [Fact]
        public void CancelledClusteringLabelsNothing()
        {
            HistogramInCluster[] hists =
            {
                Image("r1", 40, Color.Red, Color.Red), Image("r2", 40, Color.Red, Color.Red),
                Image("b1", 40, Color.Blue, Color.Blue), Image("b2", 40, Color.Blue, Color.Blue),
            };
            HistogramScanner scanner = new HistogramScanner(hists, 0.8);
            BackgroundWorker worker = new BackgroundWorker { WorkerReportsProgress = true, WorkerSupportsCancellation = true };
            worker.CancelAsync();

            // Cancellation is already pending on entry. A ClId of 0 is the default value and is
            // distinct from NOISE (-1), so it marks images that were never labelled.
            Assert.Equal(0, scanner.ClusteringForHistogram(worker));
            Assert.Equal(new[] { 0, 0, 0, 0 }, scanner.ClustersForHistogram.Select(h => h.ClId).ToArray());
        }
    }
}
