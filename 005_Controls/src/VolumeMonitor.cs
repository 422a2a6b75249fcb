/// <summary>
/// The owner the drive watcher window reports to: whether it takes device changes now, and a
/// medium that arrived (true) or was removed in the drives of unitMask (one bit per drive letter).
/// </summary>
public interface VolumeMonitor
{
	bool CanHandleDevChange();
	void DevChange(bool arrived, int unitMask);
}
