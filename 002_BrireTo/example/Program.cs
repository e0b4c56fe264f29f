// The example of BrireTo: asks the registration engine each of its questions and prints the answers.
// The engine's messages are message boxes; with no dongle plugged in, each answer is its refusal.
using System;
using BrireTo;

static class Program
{
    static void Main()
    {
        clsGarsavoRegistrationEngine engine = new clsGarsavoRegistrationEngine();
        string module = "RES";

        Console.WriteLine("CheckRegistration: " + engine.CheckRegistration());
        Console.WriteLine("SecurityDongleSerialNumber: \"" + engine.SecurityDongleSerialNumber() + "\"");
        Console.WriteLine("GetRegisteredModules: \"" + engine.GetRegisteredModules() + "\"");
        Console.WriteLine("CheckRegisteredModule(RES): " + engine.CheckRegisteredModule(ref module));
        engine.RegisterSecurityDongle("", "", "Example", "RES", "");
        Console.WriteLine("RegisterSecurityDongle with empty dates: done");
        engine.RegisterSecurityDongle("2026/01/01", "2026/12/31", "Example", "RES", "");
        Console.WriteLine("RegisterSecurityDongle with dates: done");
    }
}
