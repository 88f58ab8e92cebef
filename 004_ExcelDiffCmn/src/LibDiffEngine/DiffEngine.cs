using System.Diagnostics.CodeAnalysis;

namespace LibDiffEngine
{
    /// <summary>
    /// DiffEngineLevel
    /// </summary>
    public enum DiffEngineLevel
    {
        /// <summary>
        /// FastImperfect
        /// </summary>
        FastImperfect,
        /// <summary>
        /// Medium
        /// </summary>
        Medium,
        /// <summary>
        /// SlowPerfect
        /// </summary>
        SlowPerfect
    }

    /// <summary>
    /// Status for a particular difflist
    /// </summary>
    enum DiffStatus
    {
        /// <summary>
        /// Matched
        /// </summary>
        Matched = 1,
        /// <summary>
        /// NoMatch
        /// </summary>
        NoMatch = -1,
        /// <summary>
        /// Unknown
        /// </summary>
        Unknown = -2
    }
}
