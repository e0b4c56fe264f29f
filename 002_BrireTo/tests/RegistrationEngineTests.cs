/*
 * Calls the registration engine with no dongle present and checks each answer together with the
 * message boxes it opens, which a Dialogs object answers with OK and records in order. Each test
 * opens its own Dialogs in a using block, so that test's timer is disposed when the block ends.
 * The expected refusals hold only while no removable drive is found.
 */
using System.IO;
using BrireTo;
using Xunit;

// No dongle is ever presented here: each call answers with its refusal.
public class RegistrationEngineTests
{
    private const string NoDongle = "No Garsavo Security Dongle is plugged in to your computer.  (Error code 1)";
    private const string NoSerialNumber = "The dongle plugged in does not have a readable serial number.  (Error code 7)";
    private readonly clsGarsavoRegistrationEngine engine = new clsGarsavoRegistrationEngine();

    [Fact]
    public void CheckRegistration_IsFalseWithItsRefusal()
    {
        using (Dialogs dialogs = new Dialogs())
        {
            Assert.False(engine.CheckRegistration());
            // CheckRegistration opens two boxes: the no-dongle refusal first, then the contact
            // message.
            Assert.Equal(2, dialogs.Shown.Count);
            Assert.Equal(NoDongle, dialogs.Shown[0]);
            Assert.StartsWith("Contact Garsavo on ", dialogs.Shown[1]);
        }
    }

    [Fact]
    public void SecurityDongleSerialNumber_IsEmptyWithErrorCode7()
    {
        using (Dialogs dialogs = new Dialogs())
        {
            Assert.Equal("", engine.SecurityDongleSerialNumber());
            // Comparing whole arrays also proves that exactly one box was opened.
            Assert.Equal(new[] { NoSerialNumber }, dialogs.Shown);
        }
    }

    /// <summary>
    /// An empty start date is refused with its own message, while real dates get as far as the
    /// no-dongle refusal.
    /// </summary>
    [Theory]
    [InlineData("", "2027/01/01", "No start date / expiry date was specified, cannot register the security dongle.")]
    [InlineData("2026/01/01", "2027/01/01", NoDongle)]
    public void RegisterSecurityDongle_RefusesAndWritesNoFile(string startDate, string expiryDate, string refusal)
    {
        using (Dialogs dialogs = new Dialogs())
        {
            engine.RegisterSecurityDongle(startDate, expiryDate, "Tester", "RES", "");
            Assert.Equal(refusal, dialogs.Shown[0]);
            Assert.DoesNotContain("The Garsavo Security Dongle was successfully registered.", dialogs.Shown);
        }
        // Checked after the Dialogs block ends, so a file written late is still seen.
        Assert.Empty(Directory.GetFiles(Directory.GetCurrentDirectory(), "*GarsavoSecurityDongle.sec"));
    }

    [Fact]
    public void RegisteredModules_AreNoneBehindTheRefusal()
    {
        string module = "RES";
        using (Dialogs dialogs = new Dialogs())
        {
            Assert.Equal("", engine.GetRegisteredModules());
            Assert.False(engine.CheckRegisteredModule(ref module));
            Assert.Equal(4, dialogs.Shown.Count);
            Assert.Equal(NoDongle, dialogs.Shown[2]);
        }
    }
}
