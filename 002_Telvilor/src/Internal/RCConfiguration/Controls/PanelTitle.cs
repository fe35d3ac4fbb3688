/*
 * Maps a panel title whose Name comes from an XML attribute. Validation runs only the inherited
 * size check followed by the size-and-position check, and returns the first failure or a success
 * result.
 */
using System.Xml.Serialization;

namespace Telvilor.Internal.RCConfiguration.Controls {
	public class PanelTitle : RCControl {
		[XmlAttribute("Name")]
		public string Name;

		#region Constructors

		public PanelTitle() {
			Name = null;
		}

		#endregion

		#region Overriden methods

		public override Telvilor.WebGenerator.ValidationResult Validate() {
			Telvilor.WebGenerator.ValidationResult res = CheckSize();
			if(res.IsSuccessfull == false) {
				return res;
			}

			res = CheckSizeAndPosition();
			if(res.IsSuccessfull == false) {
				return res;
			}

			return Telvilor.WebGenerator.ValidationResult.GetSuccefullResult();
		}
		#endregion

	}
}
