/*
 * Plain value records: one holds a single outlier's offset, iteration, error mean and spread, and
 * observed and corrected values; the other pairs accuracy figures with integer counts.
 */
namespace FpLib
{
    public struct strOutlierStat
    {
        public int nOffset;
        public int nIteration;
        public double dErrorMean;
        public double dErrorStdDev;
        public double dValue;
        public double dCorrected;
    };
    public struct strRollstat
    {
        public double dMape;
        public double dMad;
        public double dGmrae;
        public double dNaiveMape;
        /// <summary>
        /// Each count matches one double above it, and dNaiveMape has no count.
        /// </summary>
        public int nMape;
        public int nMad;
        public int nGmrae;
        public int nUnder;
        public int nOver;
        public int nBetterThanNaive;
    };
}
