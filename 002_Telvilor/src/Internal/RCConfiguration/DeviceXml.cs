using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Telvilor.Internal.RCConfiguration.Controls;

namespace Telvilor.Internal.RCConfiguration
{
	/// <summary>
	/// PUBLIC: Root of an RC layout file, &lt;DeviceXml&gt;&lt;Panels&gt;&lt;Panel ...&gt;...
	/// </summary>
	[XmlRoot("DeviceXml")]
	public class DeviceXml
	{
		[XmlElement("Panels")]
		public Panels Panels;

		public DeviceXml()
		{
			Panels = new Panels();
		}

		/// <summary>
		/// PUBLIC: Every panel followed by its children in document order (title, frames, labels,
		/// checkboxes, sliders, knobs, leds, texts, buttons, images); sets each child's ParentPanel.
		/// </summary>
		public List<RCControl> GetAllControls()
		{
			List<RCControl> controls = new List<RCControl>();
			foreach (Panel panel in Panels.Controls)
			{
				controls.Add(panel);

				List<RCControl> children = new List<RCControl>();
				if (panel.PanelTitle != null)
					children.Add(panel.PanelTitle);
				if (panel.Frames != null)
					children.AddRange(panel.Frames.Controls);
				if (panel.Labels != null)
					children.AddRange(panel.Labels.Controls);
				if (panel.Checkboxes != null)
					children.AddRange(panel.Checkboxes.Controls);
				if (panel.Sliders != null)
					children.AddRange(panel.Sliders.Controls);
				if (panel.Knobs != null)
					children.AddRange(panel.Knobs.Controls);
				if (panel.Leds != null)
					children.AddRange(panel.Leds.Controls);
				if (panel.Texts != null)
					children.AddRange(panel.Texts.Controls);
				if (panel.Buttons != null)
					children.AddRange(panel.Buttons.Controls);
				if (panel.Images != null)
					children.AddRange(panel.Images.Controls);

				foreach (RCControl child in children)
				{
					child.ParentPanel = panel;
					controls.Add(child);
				}
			}
			return controls;
		}

		/// <summary>
		/// PUBLIC: Number of controls of exactly this type.
		/// </summary>
		public int GetControlCount(Type type)
		{
			return GetAllControls().FindAll(delegate(RCControl control) { return control.GetType() == type; }).Count;
		}
	}
}
