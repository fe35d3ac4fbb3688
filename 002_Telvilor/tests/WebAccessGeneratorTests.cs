/*
 * Runs the whole generator end to end against a temporary folder holding a master layout, a slave
 * layout, a logo and a TelvilorConf.ini that points to them. The constructor writes these files
 * and Dispose deletes the folder, so each test starts from the same inputs. One test checks that
 * every page is written with values from the INI and the layouts and with no placeholder left. The
 * other rewrites the inputs step by step to get each reported error.
 */
using System;
using System.IO;
using System.Text.RegularExpressions;
using Telvilor.WebGenerator;
using Xunit;

// Generates the web-access site from a TelvilorConf.ini shaped like the one the configuration
// program writes (frmMain.DeviceFileUpload.vb / frmMain.KdrExport.vb), with a master and one slave layout.
public class WebAccessGeneratorTests : IDisposable
{
    /// <summary>
    /// One 300,200 panel with a title and one control of every other kind but images. Each child's
    /// position plus size stays inside the panel, e.g. the button ends at 70,180. The Led uses both
    /// colour forms, "R,G,B" and "#RRGGBB".
    /// </summary>
    private const string MasterXml = @"<DeviceXml><Panels><Panel Id=""1""><PanelType>Keypad</PanelType>
<PanelSize>300,200</PanelSize><PanelPosition>0,0</PanelPosition><PanelTitle Position=""0,0"" Size=""300,20"" Name=""Main""/>
<Frames><Frame Position=""5,25"" Size=""150,100"" Border=""true"" Label=""Volume""/></Frames>
<Labels><Label Id=""1"" Position=""200,25"" Size=""50,20""/></Labels>
<Checkboxes><Checkbox Id=""1"" Position=""200,50"" Size=""90,20"" Name=""Mute"" Function=""mute""/></Checkboxes>
<Sliders><Slider Id=""1"" Position=""10,40"" Size=""40,80"" Name=""Vol"" Function=""vol"" MinVal=""0"" MaxVal=""100""/></Sliders>
<Knobs><Knob Id=""1"" Position=""60,40"" Size=""60,60"" Name=""bass"" MinVal=""0"" MaxVal=""10""/></Knobs>
<Leds><Led Id=""1"" Position=""60,105"" Size=""8,8"" EnabledColor=""0,255,0"" DisabledColor=""#333333"" ParentId=""1"" ParentType=""Knob""/></Leds>
<Texts><Text Position=""200,80"" Size=""90,20"" Value=""Hi"" Font=""Arial"" Color=""#FF0000""/></Texts>
<Buttons><Button Id=""1"" Position=""10,150"" Size=""60,30"" HasLabel=""true"" FixedLabel=""On""/></Buttons>
</Panel></Panels></DeviceXml>";

    /// <summary>
    /// A 200,100 panel with two buttons, where button 2 enables RGB, which the first test finds as
    /// rgbBtn2.
    /// </summary>
    private const string SlaveXml = @"<DeviceXml><Panels><Panel Id=""1""><PanelType>Keypad</PanelType>
<PanelSize>200,100</PanelSize><PanelPosition>0,0</PanelPosition><PanelTitle Position=""0,0"" Size=""200,20"" Name=""Desk""/>
<Buttons><Button Id=""1"" Position=""10,30"" Size=""60,30"" FixedLabel=""Go""/><Button Id=""2"" Position=""80,30"" Size=""60,30"" FixedLabel=""Stop"" RGBEn=""true"" Configurable=""false""/></Buttons>
</Panel></Panels></DeviceXml>";

    /// <summary>
    /// A fresh folder for each instance; xUnit creates one instance per test, so tests never share
    /// files.
    /// </summary>
    private readonly string _dir = Path.Combine(Path.GetTempPath(), "telvilor-" + Guid.NewGuid().ToString("N"));
    private readonly string _out;
    private readonly string _ini;
    private readonly string _masterXml;

    public WebAccessGeneratorTests()
    {
        Directory.CreateDirectory(_dir);
        _out = Path.Combine(_dir, "WebAccess");
        _ini = Path.Combine(_dir, "TelvilorConf.ini");
        _masterXml = Path.Combine(_dir, "SV_551.xml");
        File.WriteAllText(_masterXml, MasterXml);
        File.WriteAllText(Path.Combine(_dir, "RC_63DL.xml"), SlaveXml);
        File.WriteAllBytes(Path.Combine(_dir, "logo.png"), new byte[] { 1, 2, 3 });
        // The INI exercises the loader: a leading blank line, spaces around '=' in "Model Name =
        // RC-63DL", an empty "Button Label2=" that is not stored, [Device_Ports:N] sections whose
        // bare names are ignored, two Type:DeviceId:DeviceNum port sections with the first as main
        // display, macro lines kept whole, and a Path ending in a separator.
        File.WriteAllText(_ini, string.Join("\r\n",
            "", "[Master_Settings:1]", "Model Name=SV-551", "IP Address=127.0.0.1", "Port=50000", "Description=Hall",
            "ConfigurationfilePath=" + _masterXml,
            "", "[Device_Ports:1]", "IR_1", "RS232_1",
            "", "[Slave_Settings:2]", "Model Name = RC-63DL", "Desription=Desk", "Button Label1=Play", "Button Label2=",
            "ConfigurationfilePath=" + Path.Combine(_dir, "RC_63DL.xml"),
            "", "[Device_Ports:2]", "RS-232_1", "IR_1", "",
            "[RS232:3641:1]", "Main Display=True", "Default Port Description=RS-232 1", "User Port Description=Projector",
            "Driver Name=Acme Beamer 1.0", "Device_On_Command=RS232_1_Default_Cmd_1", "Device_Off_Command=RS232_1_Default_Cmd_2",
            "IsPowerQuery=True", "IsLampQuery=True", "RS232_1_Default_Cmd_1=Power On,Power", "RS232_1_Default_Cmd_2=Power Off,Power", "",
            "[IR:77:1]", "Main Display=False", "Driver Name=Acme Player 2.0", "Device_On_Command=N/A", "Device_Off_Command=N/A",
            "IR_1_Default_Cmd_1=Eject", "",
            "[Macros]", "ALL_ON,Everything on", "CUSTOM1,Movie time", "",
            "[Web_Page_Settings]", "Language=en-US", "ColorScheme=DEFAULT", "LogoFileName=" + Path.Combine(_dir, "logo.png"),
            "LogoURL=http://localhost/", "RoomName=Board room", "FirstDayOfWeek=Sunday", "",
            "[Working_Directory_Folder]", "Path=" + _out + Path.DirectorySeparatorChar, ""));
    }

    public void Dispose()
    {
        Directory.Delete(_dir, true);
    }

    [Fact]
    public void GenerateAndWrite_WritesEveryPageWithTheIniValues()
    {
        // Images are added only in this test, one on the master and two on the slave, all using
        // logo.png as their file.
        string image = "<Image Position=\"150,60\" Size=\"20,20\" filePath=\"" + Path.Combine(_dir, "logo.png") + "\"/>";
        File.WriteAllText(_masterXml, MasterXml.Replace("</Panel>", "<Images>" + image + "</Images></Panel>"));
        File.WriteAllText(Path.Combine(_dir, "RC_63DL.xml"), SlaveXml.Replace("</Panel>", "<Images>" + image + image + "</Images></Panel>"));
        GenerationResult result = new WebAccessGenerator().GenerateAndWrite(_ini);

        // The description is passed as the assertion message, so a failed generation shows its
        // reason.
        Assert.True(result.isSuccessful(), result.Description);
        string[,] expected = {
            { "master.htm", "knob1" }, { "slave2.htm", ">Play<" }, { "deviceList.htm", "getPowerStatus('RS232:3641:1')" },
            { "macro.htm", "Movie time" }, { "settings.htm", "getSlaveID('02')" }, { "login.htm", "logo.png" },
            { "index.htm", "login.htm" }, { "scheduler.htm", "getMN('ALL_ON', 'Everything on')" },
            { "schedulerMonth.htm", "Board room" }, { "appletFrame.htm", "slave2.htm" }, { "ethernetConfig.js", "var ip = \"127.0.0.1\";\r\nvar port = \"50000\";" },
        };
        for (int i = 0; i < expected.GetLength(0); i++)
        {
            string page = File.ReadAllText(Path.Combine(_out, expected[i, 0]));
            Assert.Contains(expected[i, 1], page);
            // Any %NAME% left in a page means a template placeholder was not filled.
            Assert.DoesNotMatch(new Regex("%[A-Z0-9_]+%"), page);
        }
        // Button 1 shows its INI label Play instead of Go, while the empty label of button 2 is
        // dropped, so its fixed label Stop stays.
        Assert.Contains(">Stop<", File.ReadAllText(Path.Combine(_out, "slave2.htm")));
        Assert.Contains("rgbBtn2", File.ReadAllText(Path.Combine(_out, "slave2.htm")));
        // The page numbers images after the panel title, each controller under its own id.
        Assert.Contains("src=\"image01_1.png\"", File.ReadAllText(Path.Combine(_out, "master.htm")));
        Assert.Contains("Acme Player 2.0", File.ReadAllText(Path.Combine(_out, "device_IR_77_1.htm")));
        // Besides the pages, the static web files, the copied logo and one file per layout image
        // must be written.
        foreach (string file in new[] { "device_RS232_3641_1.htm", "main.css", "webaccess.js", "sprites.gif", "logo.png", "image01_1.png", "image02_1.png", "image02_2.png" })
            Assert.True(File.Exists(Path.Combine(_out, file)), file);
    }

    [Fact]
    public void GenerateAndWrite_ReportsBadInput()
    {
        WebAccessGenerator generator = new WebAccessGenerator();

        // A missing file and a key line before the first header both make LoadFromFile return
        // false, which the generator reports as CorruptedIniFile.
        Assert.Equal(GenerationResult.Error.CorruptedIniFile, generator.GenerateAndWrite(_ini + ".missing").ErrorCode);
        string ini = File.ReadAllText(_ini);
        File.WriteAllText(_ini, "Port=1\r\n" + ini);
        Assert.Equal(GenerationResult.Error.CorruptedIniFile, generator.GenerateAndWrite(_ini).ErrorCode);

        File.WriteAllText(_ini, ini);
        // With the INI restored, an empty slider Function fails validation, and the message starts
        // with that text and the slider's description.
        File.WriteAllText(_masterXml, MasterXml.Replace("Function=\"vol\"", "Function=\"\""));
        GenerationResult result = generator.GenerateAndWrite(_ini);
        Assert.Equal(GenerationResult.Error.ValidationFailed, result.ErrorCode);
        Assert.StartsWith("Empty Function attribute. (Slider Id='1'", result.Description);

        // Without the master layout its RC file cannot load, the message names that path, and no
        // master page is written.
        File.Delete(_masterXml);
        result = generator.GenerateAndWrite(_ini);
        Assert.Equal(GenerationResult.Error.ValidationFailed, result.ErrorCode);
        Assert.Contains(_masterXml, result.Description);
        Assert.False(File.Exists(Path.Combine(_out, "master.htm")));
    }
}
