/*
 * Generates the web access site into the configured working directory. GenerateAndWrite loads and
 * validates the INI configuration and stores it in _configuration for the private helpers. It then
 * writes the fixed pages, one page per slave and one page per connected device, and afterwards
 * copies embedded resources, control images and the logo. Each page write raises
 * FileWriteCompleteEventHandler with a progress percentage. A GenerationException becomes the
 * returned result, and any other exception becomes a generic UnknownError result.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Telvilor.Internal.Configuration;
using Telvilor.WebGenerator.Resources;
using Telvilor.Internal.Configuration.Sections;
using Telvilor.WebGenerator.Generators;
using Telvilor.Internal.RCConfiguration;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.WebGenerator {
	public class WebAccessGenerator {


        #region Constants

        private const string MASTER_FILE = "master.htm";
        private const string DEVICE_LIST_FILE = "deviceList.htm";
        private const string MACROS_FILE = "macro.htm";
        private const string SCEDULER_FILE = "scheduler.htm";
        private const string SCEDULER_MONTH_FILE = "schedulerMonth.htm";
        private const string HEADER_FILE = "header.htm";
        private const string LOGIN_FILE = "login.htm";
        private const string SETTINGS_FILE = "settings.htm";
        private const string APPLET_FRAME = "appletFrame.htm";
        private const string INDEX_FILE = "index.htm";
        private const string ETHERNET_CONFIG_FILE = "ethernetConfig.js";
        #endregion

        /// <summary>
        /// Receives the progress percentage and the full path of the page just written.
        /// </summary>
        public delegate void FileWriteCompleteDelegate(int totalPercent, string fileName);
        public event FileWriteCompleteDelegate FileWriteCompleteEventHandler = null;

       

        #region Private member variables

        /// <summary>
        /// Set only by GenerateAndWrite. Every private helper that touches it must run after that
        /// assignment.
        /// </summary>
        private INIConfiguration _configuration;
        /// <summary>
        /// The expected number of page writes, used as the progress denominator. Resource, image
        /// and logo copies are not counted.
        /// </summary>
        private int _totalFilesCount;
        private int _processedFilesCount;

        #endregion

        #region Public methods

		public WebAccessGenerator() {
		}

        /// <summary>
        /// The percentage is truncated. For example, 5 of 12 pages gives 41.66, reported as 41. The
        /// write that reaches the total reports 100.
        /// </summary>
        private void NotifyFileWriteComplete(string fileName) {
			_processedFilesCount++;
			int total = (int)(((double)_processedFilesCount / (double)_totalFilesCount) * 100);
            if(_processedFilesCount == _totalFilesCount) {
				total = 100;
            }

			if(FileWriteCompleteEventHandler != null) {
				FileWriteCompleteEventHandler(total, fileName);
			}
        }

        /// <summary>
        /// Copies every embedded resource into the normalized destination path, skipping
        /// WebAccessPreview.jar unless preview is true. Any failure while listing or writing
        /// resources becomes a GenerationException for the whole folder.
        /// </summary>
        private void WriteAllResourceFiles(string destPath, bool preview) {
			destPath = Utils.GetPathWithSlash(destPath);
            CheckAndCreatePath(destPath);
            try {
                List<string> list = ResourceGetter.GetAllResourceNames();
                foreach(string resourceName in list) {
                    if(!preview && resourceName == "WebAccessPreview.jar") {
                        continue;
                    }
					byte [] arr = ResourceGetter.GetByteArray(ResourceGetter.RMType.Resources, resourceName);
					Utils.WriteBinaryFile(arr, destPath + resourceName);
                }
            } catch {
                throw new GenerationException(GenerationResult.Error.CopyResourseFilesToOutputFolderFailed,
                    "Could not copy resources to the output directory: '" + destPath, "");
            }
        }

        /// <summary>
        /// Copies each Image control's file into the working folder as
        /// "image&lt;id&gt;_&lt;count&gt;.&lt;ext&gt;", overwriting any existing file. For example,
        /// id "3" and the second counted control give "image03_1.&lt;ext&gt;". The counter also
        /// advances for an image whose file does not exist, leaving a gap in the numbers. Only
        /// exact Image and PanelTitle types are counted.
        /// </summary>
        private void CopyImages(List<RCControl> controls, string id) {
            if(id.Length == 1) {
                id = "0" + id;
            }
            int count = 0;
            string filePath;
            foreach(RCControl control in controls) {
                if(control.GetType() == typeof(Telvilor.Internal.RCConfiguration.Controls.Image) &&
                    File.Exists(((Telvilor.Internal.RCConfiguration.Controls.Image)control).FilePath)) {

                    try {
                        filePath = Utils.GetPathWithSlash(_configuration.WorkingDirectoryFolder.Path);
                        File.Copy(((Telvilor.Internal.RCConfiguration.Controls.Image)control).FilePath, filePath + "image" + id + "_" + count + "." +  Utils.GetExtension(((Telvilor.Internal.RCConfiguration.Controls.Image)control).FilePath), true);
                    } catch {
                        throw new GenerationException(
                            GenerationResult.Error.CopyResourseFilesToOutputFolderFailed,
                            "Could not copy image file to the output directory: '" + 
                            ((Telvilor.Internal.RCConfiguration.Controls.Image)control).FilePath, "");
                    }
                }
                // Numbered as the device page numbers them: images and panel titles alike.
                if(control.GetType() == typeof(Telvilor.Internal.RCConfiguration.Controls.Image) || control.GetType() == typeof(PanelTitle)) {
                    count++;
                }
            }
        }

        /// <summary>
        /// The folder is only created when absent. A creation failure is reported as
        /// CreateDestinationFolderFailed.
        /// </summary>
        private void CheckAndCreatePath(string path) {
			if(Directory.Exists(path) == false) {
				try {
					Directory.CreateDirectory(path);
				} catch {
					throw new GenerationException(GenerationResult.Error.CreateDestinationFolderFailed,
                        "Could not create output directory: '" + path, "");
				}
			}
        }

		private ValidationResult ValidateConfiguration() {
			return _configuration.Validate();
		}

        /// <summary>
        /// Pages not tied to a particular device are generated with id "0".
        /// </summary>
        private bool Generate(string fileName, PageType pageType, bool preview) {
            return Generate(fileName, pageType, preview, "0");
        }
        /// <summary>
        /// Progress is reported only after the text has been written. A failed write throws before
        /// the counter moves.
        /// </summary>
        private bool Generate(string fileName, PageType pageType, bool preview, string id) {
			PageGenerator pageGenerator = PageGenerator.GetGenerator(pageType, _configuration, fileName, preview, id);
			string text = pageGenerator.GenerateAndReplace();
			if(Utils.WriteTextFile(text, fileName) == false) {
				throw new GenerationException(GenerationResult.Error.CopyResourseFilesToOutputFolderFailed,
					"Could not write file '" + fileName + "'", Utils.GetShortFileName(fileName));
			}

			NotifyFileWriteComplete(fileName);
            return true;
        }

        /// <summary>
        /// The generator is cast so that Port can be set before GenerateAndReplace runs. An empty
        /// result is treated as a template read failure rather than written out.
        /// </summary>
        private bool GenerateUserPage(string fileName, Port port, bool preview) {
            UserDevicePageGenerator pageGenerator = (UserDevicePageGenerator)PageGenerator.GetGenerator(PageType.UserDevicePage, _configuration, fileName, preview, "0");
            pageGenerator.Port = port;
            string text = pageGenerator.GenerateAndReplace();
			if(text == null || text.Length == 0) {
				throw new GenerationException(GenerationResult.Error.ReadTemplateFileFailed,
					"Could not read template file '" + fileName + "'", Utils.GetShortFileName(fileName));
			}
            if(Utils.WriteTextFile(text, fileName) == false) {
                throw new GenerationException(GenerationResult.Error.CopyResourseFilesToOutputFolderFailed,
                    "Could not write file '" + fileName + "'", Utils.GetShortFileName(fileName));
            }
			NotifyFileWriteComplete(fileName);
            return true;
        }

        /// <summary>
        /// PUBLIC: This is the main function that generates files
		/// </summary>
        /// <param name="iniFileName">full path to INI configuration file</param>
        public GenerationResult GenerateAndWrite(string iniFileName) {
			// Builds the non-preview version, which leaves out the preview applet.
			return GenerateAndWrite(iniFileName, false);
        }
        /// <summary>
        /// PUBLIC: This is the main function that generates files
        /// </summary>
        /// <param name="iniFileName">full path to INI configuration file</param>
        /// <param name="preview">whether to build preview version (v1.3.2)</param>
        public GenerationResult GenerateAndWrite(string iniFileName, bool preview) {
			GenerationResult genResult = GenerationResult.GetSuccessResult();
			try {
				INIConfiguration configuration = new INIConfiguration();
				if(configuration.LoadFromFile(iniFileName) == false) {
					throw new GenerationException(GenerationResult.Error.CorruptedIniFile,
						"Could not load configuration INI file", iniFileName);
				}
				// Assigned before validation because ValidateConfiguration reads _configuration
				// rather than the local variable.
				_configuration = configuration;
				ValidationResult result = ValidateConfiguration();
				if(result.IsSuccessfull == false) {
					throw new GenerationException(GenerationResult.Error.ValidationFailed,
                        result.Description, iniFileName);
				}
                List<Port> list = configuration.GetAllConnectedDevices();
                
                //main, deviceList, macro, schedulers(2), applet, settings, login, index, ethernet config, slaves + user devices
                _totalFilesCount = 10 + configuration.SlaveSettings.Count + list.Count;
                _processedFilesCount = 0;

                string path = Utils.GetPathWithSlash(_configuration.WorkingDirectoryFolder.Path);

				CheckAndCreatePath(path);

                // generate apps
                Generate(path + MASTER_FILE, PageType.MasterDevicePage, preview, configuration.MasterSettings.ID);
                // Only the master page receives a real device id. These fixed pages use the
                // default "0".
                Generate(path + DEVICE_LIST_FILE, PageType.DeviceListPage, preview);
                Generate(path + MACROS_FILE, PageType.MacrosPage, preview);
                Generate(path + APPLET_FRAME, PageType.AppletFrame, preview);
                Generate(path + SETTINGS_FILE, PageType.SettingsPage, preview);
                Generate(path + LOGIN_FILE, PageType.LoginPage, preview);
                Generate(path + INDEX_FILE, PageType.IndexPage, preview);
                Generate(path + ETHERNET_CONFIG_FILE, PageType.EthernetConfigFile, preview);
                Generate(path + SCEDULER_FILE, PageType.SchedulerWeekPage, preview);
                Generate(path + SCEDULER_MONTH_FILE, PageType.SchedulerMonthPage, preview);

                string fn;
                foreach(SlaveSettings setting in configuration.SlaveSettings) {
                    // The slave page name uses the raw id, so id "5" produces "slave5.htm".
                    fn = path + "slave" + setting.ID + ".htm";
                    Generate(fn, PageType.SlaveDevicePage, preview, setting.ID);
                }

                foreach(Port port in list) {
                    // The name matches the link that DeviceListPageGenerator puts in each device
                    // row.
                    fn = "device_" + port.GetPortId() + ".htm";
                    GenerateUserPage(path + fn, port, preview);
                }

                // copy other resources
                WriteAllResourceFiles(path, preview);

                // copy images
                // A null result from Load makes the next line throw, which ends up as the generic
                // internal error.
                DeviceXml mainControls = RCXmlConfiguration.Load(configuration.MasterSettings.ConfigurationFilePath);
                // Images from the master's controls are numbered under the master's id.
                CopyImages(mainControls.GetAllControls(), configuration.MasterSettings.ID);
                foreach(SlaveSettings setting in _configuration.SlaveSettings) {
                    // Slaves with no configuration file, or whose file does not exist, are
                    // skipped. A file that exists but fails to load also leads to the generic
                    // internal error.
                    if(setting.ConfigurationFilePath != null && File.Exists(setting.ConfigurationFilePath)) {
                        DeviceXml devControls = RCXmlConfiguration.Load(setting.ConfigurationFilePath);
                        CopyImages(devControls.GetAllControls(), setting.ID);
                    }
                }
                // copy logo
                if(_configuration.WebPageSettings.LogoFile != null &&
                    _configuration.WebPageSettings.LogoFile.Length > 0)
                {
                    // The logo is copied as "logo.<ext>" and overwrites any earlier copy. A path
                    // that does not exist is skipped silently, and only a failed copy throws.
                    try {
                        if(File.Exists(_configuration.WebPageSettings.LogoFile)) {
                            string extension = Utils.GetExtension(_configuration.WebPageSettings.LogoFile);
                            File.Copy(_configuration.WebPageSettings.LogoFile, path + "logo." + extension, true);
                        }
                    } catch(Exception) {
                        throw new GenerationException(
                                        GenerationResult.Error.CopyResourseFilesToOutputFolderFailed,
                                        "Could not copy files to the output directory: '" + _configuration.WorkingDirectoryFolder.Path,
                                            "this._configuration.WebPageSettings.LogoFile");
                    }
                }
			} catch(GenerationException gex) {
				// The exception already carries the error code, message and file name to return.
				genResult = gex.ErrorResult;
			} catch(Exception) {
                // Anything else, including null dereferences, is reduced to one generic result
                // with no file name.
                genResult = new GenerationResult(GenerationResult.Error.UnknownError,"Internal error occured", "");
			}

            return genResult;
        }
        /// <summary>
        /// PUBLIC: Validates configuration object by calling appropriate method
        /// </summary>
        /// <param name="conf"></param>
        /// <returns></returns>
        public bool ValidateConfiguration(INIConfiguration conf) {
            // Works on the given configuration, not on _configuration, and discards the failure
            // description, returning only the flag.
            ValidationResult result  = conf.Validate();
            return result.IsSuccessfull;
        }

        #endregion
    }
}
