/*
 * Builds the monthly scheduler page by filling placeholders in the schedulerMonth.htm template
 * with the week-start flag, a comma-separated list of getMN(...) calls for the configured macros,
 * and display styles that show one of two page sections depending on whether any macros exist. The
 * navigation and header panels are then applied to the partly filled HTML.
 */
using System;
using System.Linq;
using System.Text;
using Telvilor.Internal.Configuration.Sections;
using Telvilor.WebGenerator.Resources;

namespace Telvilor.WebGenerator.Generators
{
    /// <summary>
    /// Contains functionality for generation of scheduler month page
    /// </summary>
    public class SchedulerMonthPageGenerator : PageGenerator
    {
        const string GET_MACRO_NAME = "getMN('{0}', '{1}')";
        const string TEMPLATE_FILE_NAME = "schedulerMonth.htm";
        const string SUNDAY_VALUE = "sunday";

        /// <summary>
        /// Generates web page
        /// </summary>
        protected override string GeneratePage()
        {
            string html = ResourceGetter.GetString(ResourceGetter.RMType.Templates, TEMPLATE_FILE_NAME);

            // Only a FirstDayOfWeek containing "sunday" in any case, such as "Sunday", makes the
            // week start on Sunday; a missing section or value leaves Monday first.
            if (Configuration.WebPageSettings != null && 
                Configuration.WebPageSettings.FirstDayOfWeek != null &&
                Configuration.WebPageSettings.FirstDayOfWeek.ToLower().Contains(SUNDAY_VALUE))
            {
                html = html.Replace("%MONDAY_FIRST%", "false");
            }
            else
            {
                html = html.Replace("%MONDAY_FIRST%", "true");
            }

            string macroNames = "";

            if (Configuration.Macros != null && Configuration.Macros.Names != null)
            {
                for (int i = 0; i < Configuration.Macros.Names.Count; i++)
                {
                    string fullName = Configuration.Macros.Names[i];
                    string macroName = Macros.GetName(fullName);
                    string userName = Macros.GetUserName(fullName);

                    // Each full macro name is split by Macros.GetName and Macros.GetUserName, and
                    // both parts are escaped so quotes in them cannot end the single-quoted
                    // JavaScript literals; two macros give getMN('a', 'A'),getMN('b', 'B').
                    string res = String.Format(GET_MACRO_NAME, EscapeJsString(macroName), EscapeJsString(userName));

                    if (i > 0)
                    {
                        macroNames += ",";
                    }

                    macroNames += res;
                }
            }

            html = html.Replace("%MACRO_NAMES%", macroNames);

            // An empty Names list also takes this branch, and in that case the loop above has
            // produced an empty string.
            if (Configuration.Macros == null ||
                Configuration.Macros.Names == null ||
                Configuration.Macros.Names.Count == 0)
            {
                html = html.Replace("%WITH_MACROS%",    "display:none;");
                html = html.Replace("%WITHOUT_MACROS%", "display:block;");
            }
            else
            {
                html = html.Replace("%WITH_MACROS%",    "display:block;");
                html = html.Replace("%WITHOUT_MACROS%", "display:none;");
            }

            html = NavigationPanelGenerator.GeneratePanel(html, Configuration, new SelectedMenu());
            html = HeaderPanelGenerator.GeneratePanel(html, Configuration);

            return html;
        }

        private static string EscapeJsString(string value)
        {
            if (value == null)
            {
                return "";
            }
            StringBuilder sb = new StringBuilder(value.Length);
            foreach (char c in value)
            {
                if (char.IsLetterOrDigit(c) || c == ' ' || c == '_' || c == '-' || c == '.')
                {
                    sb.Append(c);
                }
                else
                {
                    sb.AppendFormat("\\u{0:x4}", (int)c);
                }
            }
            return sb.ToString();
        }
    }
}
