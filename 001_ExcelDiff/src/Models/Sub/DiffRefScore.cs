/*
 * Plain data: two reference integers paired with an integer score.
 */
namespace ExcelDiff.Models.Sub
{
    class DiffRefScore
    {
        public int Ref1 { get; set; }
        public int Ref2 { get; set; }
        public int Score { get; set; }
    }
}
