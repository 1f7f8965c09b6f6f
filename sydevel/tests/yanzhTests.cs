using System.IO;
using sydevel;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class yanzhTests
{
    /// <summary>
    /// Tests read or rewrite files here, and parallel runs are off so the fuwuqi.txt rewrite cannot
    /// overlap another test.
    /// </summary>
    static readonly string figures = System.AppDomain.CurrentDomain.BaseDirectory + "figures/";

    [Fact]
    public void XmlNumberWrittenIsReadBack()
    {
        File.WriteAllText(figures + "t.xml", "<root><a>1</a><b>2</b></root>");
        var yan = new yanzh();
        yan.xiexmli("t.xml", "root", "b", 7);
        Assert.Equal(7, yan.duxmli("t.xml", "root", "b"));
        // Element a still holds 1, so writing b leaves its siblings alone.
        Assert.Equal(1, yan.duxmli("t.xml", "root", "a"));
    }

    [Fact]
    public void GetimgJoinsEveryBody()
    {
        var yan = new yanzh();
        // The bodies "a#1" and "b" join to "a#1b", and the p text x is dropped.
        Assert.Equal("a#1b", yan.getimg("<html><body>a#1</body><p>x</p><body>b</body></html>"));
        Assert.Equal("", yan.getimg("<html>a#1</html>"));
    }

    [Fact]
    public void ChecksFailWhenTheServerRefuses()
    {
        var yan = new yanzh();
        Assert.False(yan.yan("yanzhengsd.php"));
        Assert.Equal("false", yan.yan1("yanzhengxinxsdg"));
        Assert.Equal("false", yan.yan3("yanzhengsd"));
        Assert.Equal("false", yan.yans(File.ReadAllText(figures + "url.txt"), "shengjisd"));
    }

    [Fact]
    public void ChecksFailWhenTheServerCannotBeReached()
    {
        string saved = File.ReadAllText(figures + "fuwuqi.txt");
        File.WriteAllText(figures + "fuwuqi.txt", "http://127.0.0.1:9");
        try
        {
            var yan = new yanzh();
            Assert.False(yan.yan("yanzhengsd.php"));
            Assert.Equal("false", yan.yan1("yanzhengxinxsdg"));
            Assert.Equal("false", yan.yan3("yanzhengsd"));
            Assert.Equal("false", yan.yans("http://127.0.0.1:9", "shengjisd"));
        }
        finally
        {
            File.WriteAllText(figures + "fuwuqi.txt", saved);
        }
    }
}
