/// <summary>
/// What DecideFileCopy did with one file. A file the source does not hold yet (NotFound) is the
/// one the tree copy copies in (Copy); a failure (Failed) stops the tree copy (Abort).
/// </summary>
public enum CopyDecision
{
	Failed,
	NotFound,
	Replaced,
	OlderVersion,
	Copy = NotFound,
	Abort = Failed
}
