/*
 * Unit tests of model helpers that need no database: file-name cleaning, ticket text lists, time
 * sheet entry duration and user name, and a project's directory URL.
 */
using System;
using System.IO;
using System.Linq;
using Rainbow.Models;
using Rainbow.Tools;
using Xunit;

public class ModelTests
{
    [Fact]
    public void MakeValidFileNameName_ReplacesEachInvalidCharByOneUnderscore()
    {
        var invalids = new string(Path.GetInvalidFileNameChars());
        // Each invalid character becomes exactly one underscore, so the output has as many
        // underscores as Path.GetInvalidFileNameChars returns characters.
        Assert.Equal("a" + new string('_', invalids.Length) + "b", ("a" + invalids + "b").MakeValidFileNameName());
        // Null is not handled: calling the extension on null throws NullReferenceException.
        Assert.Throws<NullReferenceException>(() => ((string)null).MakeValidFileNameName());
    }

    [Fact]
    public void TicketTextLists_HaveOneEntryPerEnumValue()
    {
        // Keys must equal the enum's values in enum order, so adding an enum member without a text
        // entry fails here.
        Assert.Equal(Enum.GetValues(typeof(TicketStatus)).Cast<int>(), Ticket.GetStatusTextList().Keys);
        Assert.Equal(Enum.GetValues(typeof(TicketPriority)).Cast<int>(), Ticket.GetPriorityTextList().Keys);
        Assert.Equal(Enum.GetValues(typeof(TicketSeverity)).Cast<int>(), Ticket.GetSeverityTextList().Keys);
    }

    [Fact]
    public void TimeSheetEntry_DurationIsEndMinusStartOrZero()
    {
        var start = new DateTime(2024, 1, 1, 9, 0, 0);
        Assert.Equal(TimeSpan.FromHours(1.5), new TimeSheetEntry { StartTime = start, EndTime = start.AddHours(1.5) }.Duration);
        // A missing start or end leaves the default DateTime, and Duration is then zero rather
        // than a huge span.
        Assert.Equal(TimeSpan.Zero, new TimeSheetEntry { StartTime = start }.Duration);
        Assert.Equal(TimeSpan.Zero, new TimeSheetEntry { EndTime = start }.Duration);
    }

    [Fact]
    public void TimeSheetEntry_UserNameIsDashWithoutUser()
    {
        Assert.Equal("-", new TimeSheetEntry().UserName);
        Assert.Equal("anna", new TimeSheetEntry { User = new ApplicationUser { UserName = "anna" } }.UserName);
    }

    [Fact]
    public void Project_DirectoryUrlJoinsBaseCustomerAndProjectWithSlashes()
    {
        var project = new Project { DirectoryName = "Website", Customer = new Customer { DirectoryName = "Sample KG" } };
        Assert.Equal("file:///C:/projects/Sample KG/Website", project.GetProjectDirectoryUrl(@"C:\projects"));
    }
}
