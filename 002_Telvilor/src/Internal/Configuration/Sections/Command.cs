using System;
using Telvilor.Internal.Configuration;

namespace Telvilor.Internal.Configuration.Sections {
    /// <summary>
    /// PUBLIC: Wrapper class for a device commands
    /// </summary>
    public class Command {

        /// <summary>
        /// Group given to commands whose description has no single "name,group" split.
        /// </summary>
        public const string GENERAL_GROUP_NAME = "Strings_$OtherCommands$_";

        #region Private member variables

        private string _name;
        private string _userName;
        private string _group;

        #endregion

        #region Public properties

        /// <summary>
        /// Command name
        /// </summary>
        public string Name { get { return _name; } }
        /// <summary>
        /// Command user name (may not exit)
        /// </summary>
        public string UserName { get { return _userName; } }
        /// <summary>
        /// Command group name (may not exit)
        /// </summary>
        public string Group { get { return _group; } }

        #endregion

        #region Public methodes

        /// <summary>
        /// PUBLIC: Constructor
        /// </summary>
        /// <param name="name"></param>
        /// <param name="description"></param>
        public Command(string name, string description) {
            _name = name;
            _group = GENERAL_GROUP_NAME;
            _userName = description;

            // Only exactly one comma splits the description; "Vol Up,Audio" gives user name "Vol
            // Up" and group "Audio", while "a,b,c" keeps the whole text as the user name. A null
            // description throws.
            string[] tokens = description.Split(new string[] { "," }, StringSplitOptions.None);
            if(tokens != null && tokens.Length == 2) {
                _userName = tokens[0];
                _group = tokens[1];
                if(_group != null) {
                    // Spaces are removed from the group so it can be used as an identifier, e.g.
                    // "Audio Set" becomes "AudioSet".
                    _group = _group.Replace(" ", "");
                }
            }
        }

        /// <summary>
        /// PUBLIC: Compares two instances of command by user name
        /// </summary>
        public static int CompareByUserNames(Command cmd1, Command cmd2) {
            // Null commands, then null user names, sort before all others.
            if(cmd1 == null) {
                if(cmd2 == null) {
                    return 0;
                } else {
                    return -1;
                }
            } else {
                if(cmd2 == null) {
                    return 1;
                }
            }

            string str1 = cmd1.UserName;
            string str2 = cmd2.UserName;

            if(str1 != null && str2 != null) {
                // Culture-sensitive ordinal-free comparison, so ordering follows the current
                // culture.
                return str1.CompareTo(str2);
            } else {
                if(str1 == null)
                    return -1;
                else
                    return 1;
            }
        }

        #endregion
    }
}
