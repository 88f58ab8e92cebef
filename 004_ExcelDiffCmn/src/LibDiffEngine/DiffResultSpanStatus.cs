using System.Diagnostics.CodeAnalysis;

namespace LibDiffEngine
{
    #region Enums

    /// <summary>
    /// Enums for results spans status
    /// </summary>
    public enum DiffResultSpanStatus
    {
        /// <summary>
        /// No change in this span
        /// </summary>
        NoChange,

        /// <summary>
        /// Diff was replace
        /// </summary>
        Replace,

        /// <summary>
        /// Deleted in file1
        /// </summary>
        DeleteSource,

        /// <summary>
        /// Added in file1
        /// </summary>
        AddDestination
    }

    #endregion
}
