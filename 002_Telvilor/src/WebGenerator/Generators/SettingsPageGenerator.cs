/*
 * Builds the settings page. For each slave, a copy of the slave template gets the slave's padded
 * id and HTML-encoded name, and a matching getSlaveID call is added to the init script. The slave
 * blocks, the encoded master name and the scripts then go into the page template before the
 * navigation and header panels.
 */
using System;
using System.Text;
using Telvilor.WebGenerator.Resources;
using Telvilor.Internal.Configuration.Sections;

namespace Telvilor.WebGenerator.Generators {
    public class SettingsPageGenerator : PageGenerator {
        private const string INIT_SCRIPT = "getSlaveID('{0}');";
        private const string TEMPLATE_FILE_NAME = "settings.htm";
        private const string SLAVE_TEMPLATE_FILE_NAME = "slaveSettingsTemplate.htm";

        protected override string GeneratePage() {
            string html = ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);
            string slaveTemplatehtml = ResourceGetter.GetString(ResourceGetter.RMType.Templates, SLAVE_TEMPLATE_FILE_NAME);

            string slavesHtml = "";
            string scriptsHtml = "";
            foreach(SlaveSettings setting in Configuration.SlaveSettings) {
                string template = slaveTemplatehtml.Clone().ToString();
                string idStr = setting.ID;
                // Single-digit ids are padded to two digits, so "5" becomes "05" and yields
                // "getSlaveID('05');". Ids of any other length are kept as they are, and an empty
                // id stays empty.
                if(idStr.Length == 1) {
                    idStr = "0" + idStr;
                }
                template = template.Replace("%SLAVE_ID%", idStr);
                // Names are HTML-encoded, while the id is inserted exactly as built above.
                template = template.Replace("%SLAVE_NAME%", System.Net.WebUtility.HtmlEncode(setting.Name));
                slavesHtml += template;
                scriptsHtml += string.Format(INIT_SCRIPT, idStr);
            }
            
            html = html.Replace("%SLAVES%", slavesHtml);
            html = html.Replace("%MASTER_NAME%", System.Net.WebUtility.HtmlEncode(Configuration.MasterSettings.Name));
 
            html = html.Replace("%SLAVE_SETTINGS_INIT_SCRIPTS%", scriptsHtml);
            html = NavigationPanelGenerator.GeneratePanel(html,this.Configuration, new SelectedMenu());
            html = HeaderPanelGenerator.GeneratePanel(html, this.Configuration);
            return html;
        }
    }
}
