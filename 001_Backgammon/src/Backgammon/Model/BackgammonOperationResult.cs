/*
 * Holds the outcome of a model operation: an error flag and message, or result data.
 */
namespace Backgammon.Model
{
    public class BackgammonOperationResult
    {
        public bool IsError { get; set; }
        public string ErrorMessage { get; set; }
        public object Data { get; set; }
    }
}
