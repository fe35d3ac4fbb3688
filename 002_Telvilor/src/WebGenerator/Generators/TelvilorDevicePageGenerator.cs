/*
 * Renders the remote-control page of the master device or of one slave device from the slave.htm
 * template. GeneratePage resolves the device's two-digit ID and configuration file path.
 * GenerateControls loads that XML configuration and walks every control, dispatching on its exact
 * runtime type to a per-type generator that fills a control template, then fills the shared
 * position, size and slave placeholders before appending the markup. Counters for buttons, button
 * groups, sliders and total height collected during the walk are written into the page, and the
 * navigation and header panels are applied last.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Net;
using Telvilor.Internal;
using Telvilor.Internal.Configuration.Sections;
using Telvilor.Internal.RCConfiguration.Controls;
using Telvilor.Internal.RCConfiguration;
using Telvilor.WebGenerator.Resources;

namespace Telvilor.WebGenerator.Generators
{
    /// <summary>
    /// Contains functionality for generation of telvilor device page
    /// </summary>
    public class TelvilorDevicePageGenerator : PageGenerator
    {
        /// <summary>
        /// Inline CSS used for frames whose Border is false, paired with NOT_VISIBLE_ANGLE, which
        /// hides the frame's rounded-corner elements.
        /// </summary>
        const string EMPTY_BORDER = "border:0px #ffffff none;";
        const string NOT_VISIBLE_ANGLE = "style=\"display: none;\"";
        const string HORIZONTAL = "horizontal";
        const string VERTICAL = "vertical";
        /// <summary>
        /// Click handler names written into button markup: configurable buttons get BTN_CLICK_FUNC,
        /// all others AV_CLICK_FUNC.
        /// </summary>
        const string AV_CLICK_FUNC = "sendAVClick";
        const string BTN_CLICK_FUNC = "sendBTNClick";

        /// <summary>
        /// HORIZONTAL_STYLE places horizontal slider labels, CHK_LABEL_STYLE indents checkbox
        /// labels past the box, and NOT_VISIBLE_STYLE hides frame and knob labels.
        /// </summary>
        const string HORIZONTAL_STYLE = "margin: -20px 0px 0px 10px;";
        const string VERTICAL_STYLE = "margin: -20px 0px 0px -50px;width:200px;text-align:center;";
        const string CHK_LABEL_STYLE = "margin: 0px 0px 0px 25px;";
        const string NOT_VISIBLE_STYLE = "display: none;";

        const string TEMPLATE_FILE_NAME = "slave.htm";

        /// <summary>
        /// Generates web page
        /// </summary>
        protected override string GeneratePage()
        {
            string html = ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);

            string deviceID = ID;
            string fileName = "";

            // The master page takes its ID and file from MasterSettings; a single-character ID is
            // zero-padded, so "7" becomes "07", the form used in SLAVE_ID placeholders and menu
            // selection.
            if (this.PageType == Telvilor.WebGenerator.PageType.MasterDevicePage)
            {
                deviceID = Configuration.MasterSettings.ID;
                if (deviceID.Length == 1)
                {
                    deviceID = "0" + deviceID;
                }
                fileName = Configuration.MasterSettings.ConfigurationFilePath;

                html = html.Replace("%SLAVE_ID%", deviceID);
                html = GenerateControls(html, fileName, deviceID);
                html = NavigationPanelGenerator.GeneratePanel(html, Configuration, SelectedMenu.GetSelectedMenu(SelectedItem.MASTER, deviceID));
            }
            else
            {
                // The slave lookup uses the unpadded ID, because padding happens only afterwards;
                // the lookup yields null when no slave matches, and the next line needs a match.
                TelvilorDevice slave = GetSlaveByID(deviceID);
                fileName = slave.ConfigurationFilePath;

                if (deviceID.Length == 1)
                {
                    deviceID = "0" + deviceID;
                }

                html = html.Replace("%SLAVE_ID%", deviceID);
                html = GenerateControls(html, fileName, deviceID);
                html = NavigationPanelGenerator.GeneratePanel(html, Configuration, SelectedMenu.GetSelectedMenu(SelectedItem.SLAVE, deviceID));
            }

            html = HeaderPanelGenerator.GeneratePanel(html, Configuration);

            return html;
        }

        /// <summary>
        /// Linear scan returning the first slave whose ID equals the argument exactly (ordinal,
        /// case-sensitive), so later duplicates are never reached.
        /// </summary>
        private Telvilor.Internal.Configuration.Sections.TelvilorDevice GetSlaveByID(string id)
        {
            foreach (SlaveSettings slave in this.Configuration.SlaveSettings)
            {
                if (slave.ID.Equals(id))
                {
                    return slave;
                }
            }
            return null;
        }

        private string GenerateControls(string html, string fileName, string slave_id)
        {
            // Without a file name or an existing file, the controls area is emptied, the button
            // count is set to 0 and the page height to a fixed 200.
            if (html == null || fileName == null || false == File.Exists(fileName))
            {
                // no config file
                html = html.Replace("%RC_CONTROLS%", "");
                html = html.Replace("%RC_CONTROL_BUTTONS_COUNT%", "0");
                html = html.Replace("%RC_CONTROL_TOTAL_HEIGHT%", "200");

                return html;
            }

            DeviceXml configuration = RCXmlConfiguration.Load(fileName);

            // grpCount starts at 1 and is raised by GenerateButton to one more than the highest
            // button group seen; btnCount is incremented before each button's use, so button
            // numbers start at 1.
            int totalHeight = 0, btnCount = 0, grpCount = 1;
            string controls = "";

            // Knobs are counted together with sliders for the RC_SLIDERS_COUNT placeholder.
            int slidersCount = configuration.GetControlCount(typeof(Slider)) + configuration.GetControlCount(typeof(Knob));

            // controlId advances for every control, so generated ids such as frame3 or chk5 are
            // unique within a page and follow GetAllControls order; imageId numbers only images
            // and panel titles.
            int controlId = 0, imageId = 0;
            foreach (RCControl control in configuration.GetAllControls())
            {
                // Height tracking uses the control's own top and height, not the parent panel
                // offset: a control at top 100 with height 50 makes the maximum at least 150.
                int curHeight = control.GetIntHeight() + control.GetIntTop();
                if (curHeight > totalHeight)
                {
                    totalHeight = curHeight;
                }

                string res = "";

                // Matching on the exact runtime type means a subclass of one of these types
                // matches none of them and contributes an empty string, while still consuming a
                // controlId.
                if (control.GetType() == typeof(Frame))
                {
                    res = GenerateFrame(controlId, control);
                }
                else if (control.GetType() == typeof(Panel))
                {
                    res = GeneratePanel(controlId, control);
                }                
                else if (control.GetType() == typeof(Label))
                {
                    res = GenerateLabel(control);
                }                
                else if (control.GetType() == typeof(Checkbox))
                {
                    res = GenerateCheckbox(controlId, control);
                }
                else if (control.GetType() == typeof(Text))
                {
                    res = GenerateText(controlId, control);
                }
                else if (control.GetType() == typeof(Button))
                {
                    res = GenerateButton(control, ref btnCount, ref grpCount);
                }
                else if (control.GetType() == typeof(Knob))
                {                    
                    // GenerateKnob appends the knob's LED markup directly to controls, so those
                    // LEDs appear in the output before the knob itself, which is appended below.
                    res = GenerateKnob(control, configuration.Panels, ref controls);
                }
                else if (control.GetType() == typeof(Slider))
                {
                    res = GenerateSlider(control);
                }
                else if (control.GetType() == typeof(Image))
                {
                    res = GenerateImage(imageId, slave_id, control);
                    imageId++;
                }
                else if (control.GetType() == typeof(PanelTitle))
                {
                    res = GeneratePanelTitle(controlId, control);
                    // Image numbers advance for panel titles too, so an image that follows a panel
                    // title gets a higher id.
                    imageId++;
                }

                int left = control.GetIntLeft();
                int top  = control.GetIntTop();
                // Children of a panel are shifted by the panel's position plus 2 pixels: a control
                // at left 5 in a panel at left 10 is placed at 17.
                if (control.ParentPanel != null)
                {
                    left += control.ParentPanel.GetIntLeft() + 2;
                    top  += control.ParentPanel.GetIntTop() + 2;
                }
                res = res.Replace("%RC_CONTROL_LEFT%", left.ToString());
                res = res.Replace("%RC_CONTROL_TOP%", top.ToString());

                res = res.Replace("%RC_CONTROL_WIDTH%", control.GetWidth());
                res = res.Replace("%RC_CONTROL_HEIGHT%", control.GetHeight());
                res = res.Replace("%SLAVE_ID%", slave_id);

                controls += res;
                controlId++;
            }

            html = html.Replace("%RC_CONTROLS%",                controls);
            html = html.Replace("%RC_CONTROL_BUTTONS_COUNT%",   btnCount.ToString());
            html = html.Replace("%RC_SLIDERS_COUNT%",           slidersCount.ToString());
            html = html.Replace("%RC_BUTTON_GROUPS_COUNT%",     grpCount.ToString());
            // 40 pixels are added below the lowest control edge, so a maximum of 150 produces a
            // height of 190.
            html = html.Replace("%RC_CONTROL_TOTAL_HEIGHT%",    (totalHeight + 40).ToString());

            return html;
        }

        private string GenerateFrame(int id, RCControl control)
        {
            string frame = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "rcFrame.htm");
            
            frame = frame.Replace("%RC_CONTROL_ID%", "frame" + id);
            
            if (!((Telvilor.Internal.RCConfiguration.Controls.Frame)control).Border)
            {
                frame = frame.Replace("%RC_CONTROL_BORDER%", EMPTY_BORDER);
                frame = frame.Replace("%RC_CONTROL_ROUND_ANGELS_VISIBILITY%", NOT_VISIBLE_ANGLE);
            }
            else
            {
                frame = frame.Replace("%RC_CONTROL_BORDER%", "");
                frame = frame.Replace("%RC_CONTROL_ROUND_ANGELS_VISIBILITY%", "");
            }            

            // The label offset is (width - 75) / 2 with integer division, so a 275-pixel frame
            // gives a 100px left margin; frames narrower than 75 get a negative margin.
            if (((Telvilor.Internal.RCConfiguration.Controls.Frame)control).Label != null)
            {
                int width = control.GetIntWidth();
                width = (width - 75) / 2;                

                string style = "margin: -9px 0px 0px " + width + "px;z-index:10";

                frame = frame.Replace("%RC_LABEL_STYLE%", style);
            }
            else
            {
                frame = frame.Replace("%RC_LABEL_STYLE%", NOT_VISIBLE_STYLE);
            }

            // For a null label the placeholder is removed, because WebUtility.HtmlEncode returns
            // null and string.Replace treats a null replacement as empty.
            frame = frame.Replace("%RC_CONTROL_VALUE%", WebUtility.HtmlEncode(((Telvilor.Internal.RCConfiguration.Controls.Frame)control).Label));

            return frame;
        }

        /// <summary>
        /// Only the id is set here; position and size placeholders are filled by GenerateControls,
        /// which also positions the panel's children relative to it.
        /// </summary>
        private string GeneratePanel(int id, RCControl control)
        {
            string panel = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "panelRCControl.htm");

            panel = panel.Replace("%RC_CONTROL_ID%", "panel" + id);

            return panel;
        }

        /// <summary>
        /// Unlike most generators, label ids and visible text are both built from the control's
        /// configured Id rather than its position, so a label with Id 4 shows "label4".
        /// </summary>
        private string GenerateLabel(RCControl control)
        {
            string label = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "labelRCControl.htm");

            label = label.Replace("%RC_CONTROL_ID%",        "label" + control.Id);
            label = label.Replace("%RC_CONTROL_VALUE%",     "label" + control.Id);
            label = label.Replace("%RC_CONTROL_NUM%",       "" + control.Id);
            
            return label;
        }

        private string GenerateButton(RCControl control, ref int btnCount, ref int grpCount)
        {
            string button = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "buttonRCControl.htm");

            Telvilor.Internal.RCConfiguration.Controls.Button btn = (Telvilor.Internal.RCConfiguration.Controls.Button)control;            

            // btnCount is incremented through the ref before use, so the first button is number 1;
            // that number also keys the device's button labels.
            int id = btnCount = btnCount + 1;
            string controlId = "";            

            if ( btn.Configurable)
            {
                button = button.Replace("%RC_CLICK_FUNC%", BTN_CLICK_FUNC);
            }
            else
            {
                button = button.Replace("%RC_CLICK_FUNC%", AV_CLICK_FUNC);
            }

            // RGB-enabled buttons take precedence over configurable ones in naming; only ordinary
            // buttons carry their group, so the third button in group 2 becomes btn3grp2 and lifts
            // grpCount to at least 3.
            if (btn.RGBEn)
            {
                controlId = "rgbBtn" + id;
            }
            else if (btn.Configurable)
            {
                controlId = "noRgbBtn" + id;
            }
            else
            {
                controlId = "btn" + id + "grp" + btn.Group;
                if (btn.Group >= grpCount)
                {
                    grpCount = (btn.Group) + 1;
                }
            }

            button = button.Replace("%RC_CONTROL_ID%", controlId);
            button = button.Replace("%RC_CONTROL_NUM%", control.Id);
            
            // Labels are looked up on the device whose ID this page was generated for, keyed by
            // the button number as text; a null entry falls back to the button's FixedLabel, and
            // if that is null too a non-breaking space is written instead.
            TelvilorDevice telvilorDevice = Configuration.GetTelvilorDeviceByID(ID);
            object label = telvilorDevice.ButtonLabels[id.ToString()];

            if (null == label)
            {
                label = btn.FixedLabel;
            }
            
            if (null != label)
            {
                button = button.Replace("%RC_CONTROL_LABEL%", WebUtility.HtmlEncode(label.ToString()));
            }
            else
            {
                button = button.Replace("%RC_CONTROL_LABEL%", "&nbsp;");
            }


            return button;
        }

        /// <summary>
        /// The knob's value starts at MinVal, its command name is the upper-cased Name, and its
        /// label is always hidden; the LED markup built here goes into ctrls rather than into the
        /// returned string.
        /// </summary>
        private string GenerateKnob(RCControl control, Panels panels, ref string ctrls)
        {
            string knob = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "knobRCControl.htm");

            Telvilor.Internal.RCConfiguration.Controls.Knob currKnob = (Telvilor.Internal.RCConfiguration.Controls.Knob)control;

            List<Telvilor.Internal.RCConfiguration.Controls.Led> leds = currKnob.GetLeds(panels);

            knob = knob.Replace("%RC_CONTROL_ID%",          "knob" + control.Id);            
            knob = knob.Replace("%RC_CONTROL_VALUE%",       currKnob.MinVal.ToString());
            knob = knob.Replace("%RC_CONTROL_LEDS_COUNT%",  leds.Count.ToString());
            knob = knob.Replace("%RC_COMMAND_NAME%",        currKnob.Name.ToUpper());
            knob = knob.Replace("%RC_CONTROL_MAX_VAL%",     currKnob.MaxVal.ToString());
            knob = knob.Replace("%RC_CONTROL_MIN_VAL%",     currKnob.MinVal.ToString());
            knob = knob.Replace("%RC_PARENT_TYPE%",         currKnob.GetType().Name);
            knob = knob.Replace("%RC_LABEL_STYLE%",         NOT_VISIBLE_STYLE);
            knob = knob.Replace("%RC_CONTROL_LABEL%",       "");
            knob = knob.Replace("%RC_CONTROL_NUM%",         control.Id);

            // Orientation is vertical only when the knob is taller than it is wide; a square knob
            // is horizontal.
            if (currKnob.GetIntHeight() > currKnob.GetIntWidth())
            {
                knob = knob.Replace("%RC_CONTROL_TYPE%", VERTICAL);                
            }
            else
            {
                knob = knob.Replace("%RC_CONTROL_TYPE%", HORIZONTAL);
            }

            string ledsStr = "";
            // LED ids restart at 0 for each knob and are the LED's index in the list returned by
            // GetLeds.
            int id = 0;
            foreach (Telvilor.Internal.RCConfiguration.Controls.Led led in leds)
            {
                string res = GenerateLed(currKnob, led, id);

                ledsStr += res;
                id++;
            }

            ctrls += ledsStr;

            return knob;
        }

        /// <summary>
        /// Slider values start at MinVal, the command comes from the upper-cased Function, and no
        /// LEDs are attached.
        /// </summary>
        private string GenerateSlider(RCControl control)
        {
            string slider = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "sliderRCControl.htm");

            Telvilor.Internal.RCConfiguration.Controls.Slider currSlider = (Telvilor.Internal.RCConfiguration.Controls.Slider)control;

            slider = slider.Replace("%RC_CONTROL_ID%", "slider" + control.Id);
            slider = slider.Replace("%RC_CONTROL_VALUE%", currSlider.MinVal.ToString());
            slider = slider.Replace("%RC_CONTROL_LEDS_COUNT%", "0");             
            slider = slider.Replace("%RC_COMMAND_NAME%", currSlider.Function.ToUpper());
            slider = slider.Replace("%RC_CONTROL_MAX_VAL%", currSlider.MaxVal.ToString());
            slider = slider.Replace("%RC_CONTROL_MIN_VAL%", currSlider.MinVal.ToString());
            slider = slider.Replace("%RC_CONTROL_LABEL%", WebUtility.HtmlEncode(currSlider.Name));
            slider = slider.Replace("%RC_CONTROL_NUM%", control.Id);
            
            if (currSlider.GetIntHeight() > currSlider.GetIntWidth())
            {
                slider = slider.Replace("%RC_CONTROL_TYPE%", VERTICAL);

                int width  = currSlider.GetIntWidth();
                int height = currSlider.GetIntHeight();

                // For a vertical slider 40 wide and 200 tall, the label is shifted to left -30
                // (centering its 100px width), and the value text sits at top 201 and left 11.
                int left = width / 2 - 50;
                int top = height + 1;
                int textLeft = width - 29;

                slider = slider.Replace("%RC_LABEL_STYLE%", String.Format("margin: -20px 0px 0px {0}px;width:100px;text-align:center;", left));
                slider = slider.Replace("%RC_TEXT_STYLE%", String.Format("margin: {0}px 0px 0px {1}px;", top, textLeft));
            }
            else
            {
                slider = slider.Replace("%RC_CONTROL_TYPE%",    HORIZONTAL);
                slider = slider.Replace("%RC_LABEL_STYLE%",     HORIZONTAL_STYLE);

                // A 150-pixel-wide horizontal slider puts its value text at left 120 with a -20px
                // top margin.
                int left = currSlider.GetIntWidth() - 30;

                slider = slider.Replace("%RC_TEXT_STYLE%", String.Format("margin: -20px 0px 0px {0}px;", left));
            }

            return slider;
        }

        /// <summary>
        /// LED markup does not pass through the shared replacements in GenerateControls, so its
        /// position (including the parent panel offset plus 2) and its size are filled here; the
        /// parent id matches the knob's own knob&lt;Id&gt; element id.
        /// </summary>
        private string GenerateLed(Telvilor.Internal.RCConfiguration.Controls.Knob parent, Telvilor.Internal.RCConfiguration.Controls.Led led, int ledId)
        {
            string ledHtml = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "ledRCControl.htm");

            int left = led.GetIntLeft();
            int top  = led.GetIntTop();
            if (led.ParentPanel != null)
            {
                left += led.ParentPanel.GetIntLeft() + 2;
                top  += led.ParentPanel.GetIntTop() + 2;
            }
            ledHtml = ledHtml.Replace("%RC_CONTROL_ID%",                  "led" + ledId);
            ledHtml = ledHtml.Replace("%RC_CONTROL_LEFT%",                "" + left);
            ledHtml = ledHtml.Replace("%RC_CONTROL_TOP%",                 "" + top);
            ledHtml = ledHtml.Replace("%RC_CONTROL_WIDTH%",               led.GetWidth());
            ledHtml = ledHtml.Replace("%RC_CONTROL_HEIGHT%",              led.GetHeight());
            ledHtml = ledHtml.Replace("%RC_CONTROL_DISABLED_COLOR%",      led.GetRGBDisabledColor());
            ledHtml = ledHtml.Replace("%RC_CONTROL_ENABLED_COLOR%",       led.GetRGBEnabledColor());
            ledHtml = ledHtml.Replace("%RC_PARENT_ID%",                   "knob" + parent.Id);
            ledHtml = ledHtml.Replace("%RC_PARENT_TYPE%",                 parent.GetType().Name);

            return ledHtml;
        }

        /// <summary>
        /// The generated file name combines the slave ID and image number with the extension from
        /// the configured path; for slave "07" and image 2 it begins image07_2.
        /// </summary>
        private string GenerateImage(int id, string slaveId, RCControl control)
        {
            string image = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "imageRCControl.htm");

            string fileName = ((Telvilor.Internal.RCConfiguration.Controls.Image)control).FilePath;
            fileName = Utils.GetShortFileName(fileName);

            image = image.Replace("%RC_CONTROL_ID%", "image" + id);
            image = image.Replace("%RC_CONTROL_FILENAME%", "image" + slaveId + "_" + id + "." + Utils.GetExtension(fileName));

            return image;
        }

        /// <summary>
        /// Checkbox ids use the position index, while the command name is the upper-cased Function
        /// and the visible label is the HTML-encoded Name.
        /// </summary>
        private string GenerateCheckbox(int id, RCControl control)
        {
            string checkbox = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "checkboxRCControl.htm");

            checkbox = checkbox.Replace("%RC_CONTROL_ID%", "chk" + id);                        
            checkbox = checkbox.Replace("%RC_COMMAND_NAME%", ((Telvilor.Internal.RCConfiguration.Controls.Checkbox)control).Function.ToUpper());
            checkbox = checkbox.Replace("%RC_CONTROL_LABEL%", WebUtility.HtmlEncode(((Telvilor.Internal.RCConfiguration.Controls.Checkbox)control).Name));
            checkbox = checkbox.Replace("%RC_LABEL_STYLE%", CHK_LABEL_STYLE);
            
            return checkbox;
        }

        /// <summary>
        /// Value and Font are HTML-encoded; the color is the converted text from GetTextColor,
        /// which Text.Validate checks to be non-empty.
        /// </summary>
        private string GenerateText(int id, RCControl control)
        {
            string text = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "textRCControl.htm");

            text = text.Replace("%RC_CONTROL_ID%",      "text" + id);
            text = text.Replace("%RC_CONTROL_VALUE%",   WebUtility.HtmlEncode(((Telvilor.Internal.RCConfiguration.Controls.Text)control).Value) );
            text = text.Replace("%RC_CONTROL_FONT%",    WebUtility.HtmlEncode(((Telvilor.Internal.RCConfiguration.Controls.Text)control).Font) );
            text = text.Replace("%RC_CONTROL_COLOR%",   ((Telvilor.Internal.RCConfiguration.Controls.Text)control).GetTextColor());

            return text;
        }
        
        /// <summary>
        /// Panel titles share the text prefix with Text controls; their ids stay distinct because
        /// both use the per-page controlId.
        /// </summary>
        private string GeneratePanelTitle(int id, RCControl control)
        {
            string title = ResourceGetter.GetString(ResourceGetter.RMType.ControlTemplates, "panelTitleRCControl.htm");

            title = title.Replace("%RC_CONTROL_ID%", "text" + id);
            title = title.Replace("%RC_CONTROL_LABEL%", WebUtility.HtmlEncode(((Telvilor.Internal.RCConfiguration.Controls.PanelTitle)control).Name));

            return title;
        }
    }
}
