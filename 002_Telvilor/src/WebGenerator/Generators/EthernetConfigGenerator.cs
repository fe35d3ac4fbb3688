/*
 * Fills the ethernetConfig.js template with the master's IP and port. If the configuration or its
 * master settings are null, the template is returned with its placeholders untouched.
 */
using System;
using System.Text;
using Telvilor.WebGenerator.Resources;
using Telvilor.Internal.Configuration.Sections;

namespace Telvilor.WebGenerator.Generators {
    public class EthernetConfigGenerator : PageGenerator {
        private const string TEMPLATE_FILE_NAME = "ethernetConfig.js";

        protected override string GeneratePage() {
            string html = ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);
            if(Configuration != null && Configuration.MasterSettings != null)
            {
                html = html.Replace("%IP%", Configuration.MasterSettings.IP);
                html = html.Replace("%PORT%", Configuration.MasterSettings.Port);
            }
            return html;
        }
    }
}
