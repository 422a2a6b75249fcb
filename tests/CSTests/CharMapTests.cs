using Xunit;

public class CharMapTests
{
    [Fact]
    public void KeysSharingABucketStaySeparateAndTheFirstValueWins()
    {
        var map = new CharMap();
        map.Add('A', new[] { 1 });
        map.Add('\u0141', new[] { 2 });
        map.Add('A', new[] { 3 });

        Assert.Equal(new[] { 1 }, map.Find('A'));
        Assert.Equal(new[] { 2 }, map.Find('\u0141'));
        Assert.Null(map.Find('B'));
    }
}
