/*
 * Named integer options for trend shape, seasonality, outlier handling, model mode and discrete
 * distribution; every member has an explicit value, so the numbers stay fixed if members are
 * reordered.
 */
namespace FpLib
{
    public enum EnumTrend { untrended = 0, linear = 1, decaying = 2, exponential = 3 };
    public enum EnumSeasonal { nonseasonal = 0, additive = 1, multiplicative = 2 };
    public enum EnumOutlierLogic {OUTLIER_LOGIC_NONE = 0,OUTLIER_LOGIC_DETECT = 1,OUTLIER_LOGIC_CORRECT = 2};
    public enum EnumModelMode
    {
        /// <summary>
        /// The only negative value, kept apart from MODE_AUTO at zero.
        /// </summary>
        MODE_UNINIT = -1,
        MODE_AUTO = 0,
        MODE_SIMPLE = 1,
        MODE_HOLT = 2,
        MODE_WINTERS = 3,
        MODE_CUSTOM = 4,
        MODE_TEST = 5,
        MODE_FXSM = 6,
        MODE_FXBJ = 7,
        MODE_NONE = 8
    };

    public enum EnumDiscreteDists { negative_binomial = 0, poisson = 1, binomial = 2 };
}
