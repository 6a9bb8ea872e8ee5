using System;
using System.IO;
using Startupmanager;
using Xunit;

public class UtilsTests
{
    [Fact]
    public void ExtractArgumentsTakesAQuotedProgramAndWhatFollows()
    {
        string file, arguments;
        Assert.True(Utils.ExtractArguments("\"C:\\Program Files\\App\\app.exe\" /min -x", out file, out arguments));
        Assert.Equal("C:\\Program Files\\App\\app.exe", file);
        Assert.Equal("/min -x", arguments);
        Assert.False(Utils.ExtractArguments("C:\\App\\app.exe /min", out file, out arguments));
        Assert.False(Utils.ExtractArguments("\"C:\\App\\app.exe /min", out file, out arguments));
    }

    [Fact]
    public void ExtractUnquotedArgumentsCutsTheValueAfterAnExistingProgram()
    {
        string dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"), "My App");
        Directory.CreateDirectory(dir);
        string program = Path.Combine(dir, "app.exe");
        File.WriteAllText(program, "");
        string file, arguments;

        Assert.True(Utils.ExtractUnquotedArguments(program + " /min -x", out file, out arguments));
        Assert.Equal(program, file);
        Assert.Equal("/min -x", arguments);

        Assert.True(Utils.ExtractUnquotedArguments(Path.Combine(dir, "app") + " /min", out file, out arguments));
        Assert.Equal(program, file);

        Assert.False(Utils.ExtractUnquotedArguments(Path.Combine(dir, "other.exe") + " /min", out file, out arguments));
        Assert.False(Utils.ExtractUnquotedArguments(program, out file, out arguments));
    }
}
