/*
 * Loads each image named on the command line into a colour histogram and clusters the images with
 * a HistogramScanner at minimum similarity 0.8 on a BackgroundWorker. The main thread blocks on a
 * ManualResetEvent until RunWorkerCompleted has stored the cluster count. Progress lines go to
 * standard error, and results go to standard output as one tab-separated id and path per image,
 * followed by the count.
 */
using System;
using System.ComponentModel;
using System.Threading;
using HistogramHelper;

namespace HistogramExample
{
    /// <summary>
    /// Clusters the image files named on the command line by colour histogram and prints each
    /// path with its cluster id (-1 = noise).
    /// </summary>
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length == 0)
            {
                Console.Error.WriteLine("usage: HistogramExample.exe image1 image2 ...");
                // Exit code 2 marks a usage error, and 0 is returned after a completed run.
                return 2;
            }
            HistogramInCluster[] histograms = new HistogramInCluster[args.Length];
            for (int i = 0; i < args.Length; i++)
            {
                histograms[i] = new HistogramInCluster(args[i]);
            }
            HistogramScanner scanner = new HistogramScanner(histograms, 0.8);
            int clusters = 0;
            ManualResetEvent done = new ManualResetEvent(false);
            BackgroundWorker worker = new BackgroundWorker();
            worker.WorkerReportsProgress = true;
            worker.DoWork += (s, e) => e.Result = scanner.ClusteringForHistogram((BackgroundWorker)s);
            worker.ProgressChanged += (s, e) => Console.Error.WriteLine("{0}% {1}", e.ProgressPercentage, e.UserState);
            worker.RunWorkerCompleted += (s, e) => { clusters = (int)e.Result; done.Set(); };
            worker.RunWorkerAsync();
            // Without this wait, Main would read ClustersForHistogram and the count before the
            // worker had finished.
            done.WaitOne();
            foreach (HistogramInCluster h in scanner.ClustersForHistogram)
            {
                Console.WriteLine("{0}\t{1}", h.ClId, h.path);
            }
            Console.WriteLine("{0} cluster(s)", clusters);
            return 0;
        }
    }
}
