/*
 * Groups histograms into density-based clusters in the style of DBSCAN, writing each one's cluster
 * id into its ClId field. ClusteringForHistogram walks the array once and calls ExpandCluster on
 * each histogram that is still unclassified, reporting progress to a BackgroundWorker.
 * ExpandCluster grows one cluster by repeatedly asking GetAllSimilarHistogramIndices for
 * neighbours. Ids come from nextClusterId, which starts at 1 and rises once per finished cluster.
 */
using System.Collections.Generic;
using System;
using System.Drawing.Imaging;

namespace HistogramHelper
{
    public class HistogramScanner
    {
        /// <summary>
        /// ClId values: 0 means not yet visited, -1 means too few neighbours, and positive values
        /// are cluster ids.
        /// </summary>
        public const int UNCLASSIFIED = 0;
        public const int NOISE = -1;
        private double minSimilarity;
        private int minPoints;
        private HistogramInCluster[] histograms;
        private int nextClusterId = 1;
        /// <summary>
        /// minPoints counts the histogram itself, so a histogram needs minPoints - 1 neighbours to
        /// start or extend a cluster; with the default of 2, one neighbour is enough.
        /// </summary>
        public HistogramScanner(HistogramInCluster[] histograms, double minSimilarity, int minPoints = 2)
        {
            this.histograms = histograms;
            this.minSimilarity = minSimilarity;
            this.minPoints = minPoints;
        }
        public int ClusteringForHistogram(System.ComponentModel.BackgroundWorker worker)
        {
            for (int i = 0; i < histograms.Length && !worker.CancellationPending; i++)
            {
                if (histograms[i].ClId == UNCLASSIFIED)
                {
                    ExpandCluster(i, worker);
                }
                worker.ReportProgress(100 * i / histograms.Length,
                        string.Format("Comparing images({0}/{1}): {2}", i, histograms.Length, histograms[i].path));
            }

            // With two finished clusters nextClusterId is 3, so this returns 2, the number of
            // clusters formed.
            return this.nextClusterId - 1;
        }

        private void ExpandCluster(int pointIndex, System.ComponentModel.BackgroundWorker worker)
        {
            List<int> similarHists = this.GetAllSimilarHistogramIndices(pointIndex);

            // For example, with minPoints 3 a histogram with only one neighbour becomes noise; a
            // later cluster may still take it in as a border member.
            if (similarHists.Count < this.minPoints - 1)
            {
                histograms[pointIndex].ClId = NOISE;
                return;
            }

            histograms[pointIndex].ClId = nextClusterId;

            // similarHists grows inside this loop and Count is read on every pass, so newly queued
            // neighbours are visited too.
            for (int i = 0; i < similarHists.Count; i++)
            {
                // A member of an earlier cluster keeps its id and is not expanded from.
                if (histograms[similarHists[i]].ClId > 0 && histograms[similarHists[i]].ClId < nextClusterId)
                {
                    continue;
                }
                histograms[similarHists[i]].ClId = nextClusterId;
                List<int> belongedHistogramsWithClusterId = this.GetAllSimilarHistogramIndices(similarHists[i]);

                if (belongedHistogramsWithClusterId.Count >= this.minPoints - 1)
                {
                    for (int psIdx = 0; psIdx <= belongedHistogramsWithClusterId.Count - 1; psIdx++)
                    {
                        // Noise histograms join the cluster but are not queued, so expansion does
                        // not continue from them; unclassified ones are queued and expanded later.
                        if (histograms[belongedHistogramsWithClusterId[psIdx]].ClId == UNCLASSIFIED || histograms[belongedHistogramsWithClusterId[psIdx]].ClId == NOISE)
                        {
                            if (histograms[belongedHistogramsWithClusterId[psIdx]].ClId == UNCLASSIFIED)
                            {
                                similarHists.Add(belongedHistogramsWithClusterId[psIdx]);
                            }
                            histograms[belongedHistogramsWithClusterId[psIdx]].ClId = nextClusterId;
                        }
                    }
                }
                // On cancellation nextClusterId is not incremented, so the partly built cluster is
                // not counted; ClusteringForHistogram then stops.
                if (worker.CancellationPending)
                {
                    return;
                }

            }
            similarHists.Add(pointIndex);
            nextClusterId++;

        }

        private List<int> GetAllSimilarHistogramIndices(int p)
        {
            List<int> similarHists = new List<int>();

            for (int i = 0; i < histograms.Length; i++)
            {
                // Once p has a cluster id, histograms already carrying that id count as its
                // neighbours even if they are not similar to p themselves.
                if (histograms[p].ClId > 0 && i != p && histograms[i].ClId == histograms[p].ClId)
                {
                    similarHists.Add(i);
                }
                else if (i != p && !histograms[i].IsSimilarityLessThan(histograms[p], this.minSimilarity * HistogramInCluster.FULL_SIMILARITY))
                {
                    similarHists.Add(i);
                }
            }

            return similarHists;
        }

        /// <summary>
        /// Returns an empty list for ids of zero or below, so UNCLASSIFIED and NOISE can't be
        /// collected this way.
        /// </summary>
        private List<int> GetAllPointsInCluster(int clusterId)
        {
            List<int> belongedHistogramsWithClusterId = new List<int>();


            for (int i = 0; i < histograms.Length; i++)
            {
                if (clusterId > 0 && histograms[i].ClId == clusterId )
                {
                    belongedHistogramsWithClusterId.Add(i);
                }

            }

            return belongedHistogramsWithClusterId;
        }


        /// <summary>
        /// Returns the array held by the scanner, with ClId values as left by the clustering run.
        /// </summary>
        public HistogramInCluster[] ClustersForHistogram
        {
            get
            {
                return histograms;
            }

        }


    }


}
