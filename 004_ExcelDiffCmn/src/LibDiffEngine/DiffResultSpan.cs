namespace LibDiffEngine
{
    /// <summary>
    /// One span of the diff result. Indexes are 0-based; NoChange and Replace pair Length rows
    /// one to one from SourceIndex and DestIndex, DeleteSource covers source rows only and
    /// AddDestination destination rows only, with the unused index set to -1.
    /// </summary>
    public class DiffResultSpan
    {
        public DiffResultSpanStatus Status { get; }
        public int SourceIndex { get; }
        public int DestIndex { get; }
        public int Length { get; }

        internal DiffResultSpan(DiffResultSpanStatus status, int sourceIndex, int destIndex, int length)
        {
            Status = status;
            SourceIndex = sourceIndex;
            DestIndex = destIndex;
            Length = length;
        }

        public override string ToString() => $"{Status} src:{SourceIndex} dest:{DestIndex} len:{Length}";
    }
}
