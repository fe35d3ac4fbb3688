using System;
using System.Collections.Generic;
using Telvilor.Internal.Configuration;

namespace Telvilor.Internal.Configuration.Sections {
    /// <summary>
    /// PUBLIC: Wrapper class for section in the configuration file
    /// </summary>
    public class Port {
        #region Private member variables

        private string _name;
        private string _type;
        private string _deviceId;
        private string _deviceNum;
        private string _driverName;
        private string _defaultPortDescription;
        private string _userPortDescription;
        private string _onCommand;
        private string _offCommand;
        private bool _mainDisplay;
        private bool _isLampQuery;
        private bool _isPowerQuery;
        private List<Command> _commands;

        #endregion

        #region Public properties

        /// <summary>
        /// Section name - &lt;device type with prefix&gt;: &lt;device id&gt; : &lt;device number&gt;
        /// </summary>
        public string Name { get { return _name; } }
        /// <summary>
        /// Device type (port type)
        /// </summary>
        public string Type { get { return _type; } }
        /// <summary>
        /// Device unique id (crc-32 value)
        /// </summary>
        public string DeviceId { get { return _deviceId; } }
        /// <summary>
        /// Device number (0, 1, 2...)
        /// </summary>
        public string DeviceNum { get { return _deviceNum; } }
        /// <summary>
        /// Driver name value
        /// </summary>
        public string DriverName { get { return _driverName; } }
        /// <summary>
        /// Default Device Description
        /// </summary>
        public string DefaultPortDescription { get { return _defaultPortDescription; } }
        /// <summary>
        /// End-User Device Description
        /// </summary>
        public string UserPortDescription { get { return _userPortDescription; } }
        /// <summary>
        /// Device On command string
        /// </summary>
        public string OnCommand { get { return _onCommand; } }
        /// <summary>
        /// Device Off command string
        /// </summary>
        public string OffCommand { get { return _offCommand; } }
        /// <summary>
        /// Whether the device is main screen device
        /// </summary>
        public bool MainDisplay { get { return _mainDisplay; } }
        /// <summary>
        /// Whether the device supports lamp query
        /// </summary>
        public bool IsLampQuery { get { return _isLampQuery; } }
        /// <summary>
        /// Whether the device supports power query 
        /// </summary>
        public bool IsPowerQuery  { get { return _isPowerQuery; } }
        /// <summary>
        /// Device commands list
        /// </summary>
        public List<Command> Commands { get { return _commands; } }

        #endregion

        #region Public methods

        /// <summary>
        /// PUBLIC: Constructor
        /// </summary>
        public Port(string name) {
            _name = name;
            _type = null;
            _deviceId = null;
            _deviceNum = null;
            _driverName = null;
            _defaultPortDescription = null;
            _userPortDescription = null;
            _onCommand = null;
            _offCommand = null;
            _mainDisplay = false;
            _isLampQuery = false;
            _isPowerQuery = false;
            _commands = new List<Command>();
        }

        /// <summary>
        /// PUBLIC: Set section specific values
        /// </summary>
        /// <param name="section"></param>
        public void SetDevice(Section section) {
            // Splits the section name "type:id:num" on its first two colons; with no colon, type,
            // id and number all stay null.
            int index = section.Name.IndexOf(":");
            if(index > 0) {
                this._type = section.Name.Substring(0, index);
                // The second colon is searched after the first one, so an id containing no colon
                // ends at it and the number takes everything after it, colons included.
                int index2 = section.Name.IndexOf(":", index + 1);

                if(index2 > 0) {
                    _deviceId = section.Name.Substring(index + 1, index2 - index - 1);
                    _deviceNum = section.Name.Substring(index2 + 1);
                }
            }

            // Convert.ToString of a missing key gives null here, so descriptions and driver name
            // stay null rather than empty.
            this._driverName = Convert.ToString(section.KeyPairs["Driver Name"]);
            this._defaultPortDescription = Convert.ToString(section.KeyPairs["Default Port Description"]);
            this._userPortDescription = Convert.ToString(section.KeyPairs["User Port Description"]);

            // A missing flag counts as false; any value other than "true" or "false" (any case)
            // makes Convert.ToBoolean throw.
            this._isPowerQuery = Convert.ToBoolean(section.KeyPairs["IsPowerQuery"] == null? "false" : section.KeyPairs["IsPowerQuery"]);
            this._isLampQuery = Convert.ToBoolean(section.KeyPairs["IsLampQuery"] == null? "false" : section.KeyPairs["IsLampQuery"]);
            this._mainDisplay = Convert.ToBoolean(section.KeyPairs["Main Display"] == null ? "false" : section.KeyPairs["Main Display"]);

            this._onCommand = Convert.ToString(section.KeyPairs["Device_On_Command"]);
            this._offCommand = Convert.ToString(section.KeyPairs["Device_Off_Command"]);

            // Power query is turned off whenever either on or off command is missing or contains
            // "N/A" in any case, since the device list cannot offer a working power switch without
            // both.
            if(_onCommand == null || 
                _onCommand.ToUpper().Contains("N/A") ||
                _offCommand == null || 
                _offCommand.ToUpper().Contains("N/A"))
            {
                _isPowerQuery = false;
            }

            // Every key containing "DEFAULT_CMD" in any case becomes a command, so a key such as
            // "MyDefault_Cmd2" is picked up too.
            foreach(string key in section.KeyPairs.Keys) {
                if(key != null && key.ToUpper().Contains("Default_Cmd".ToUpper())) {
                    Command cmd = new Command(key, Convert.ToString(section.KeyPairs[key]));
                    _commands.Add(cmd);
                }
            }

            if(_commands != null) {
                // Commands are ordered by their user names so pages list them alphabetically; the
                // sort is not stable for equal names.
                _commands.Sort(Command.CompareByUserNames);
            }
        }

        /// <summary>
        /// PUBLIC: Retrieves port's id - &lt;port type&gt; + "_" + &lt;device id&gt; + "_" + &lt;device num&gt;
        /// </summary>
        /// <returns></returns>
        public string GetPortId() {
            return GetPortId("_");
        }
        /// <summary>
        /// PUBLIC: Retrieves port's id - &lt;port type&gt; + separator + &lt;device id&gt; + separator + &lt;device num&gt;
        /// </summary>
        /// <param name="separator"></param>
        /// <returns></returns>
        public string GetPortId(string separator) {
            // A null part joins as empty, so an unparsed name gives "__" with the default
            // separator.
            return Type + separator + DeviceId + separator + DeviceNum;
        }
        /// <summary>
        /// PUBLIC: Whether this is an IR port or not
        /// </summary>
        /// <returns></returns>
        public bool IsIRPort() {
            // Throws if SetDevice never found a colon, because the type is then null; the match is
            // case-sensitive.
            return _type.Contains("IR");
        }

        #endregion

        #region Overriden methods

        /// <summary>
        /// Two ports are equal when their ids match ignoring case; a subclass instance never equals
        /// a Port.
        /// </summary>
        public override bool Equals(object obj) {
            if(obj == null || !(obj.GetType().Equals(typeof(Port)))) {
                return false;
            }

            Port port = (Port)obj;
            return port.GetPortId().ToUpper().Equals(this.GetPortId().ToUpper());
        }

        public override int GetHashCode() {
            // The hash stays reference-based, so equal ports can land in different hash buckets;
            // do not key dictionaries or sets by Port.
            return base.GetHashCode();
        }

        #endregion
    }
}
