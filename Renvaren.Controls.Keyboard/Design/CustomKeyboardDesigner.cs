/*
 * Provides design-time support for the keyboard control in the Windows Forms designer. After a
 * license check, it offers four actions, Themes, Load, Save and Design, both as designer verbs and
 * as a smart-tag action list. Loading always goes through the control's own LoadXml, called by
 * reflection. CFInstantiate is passed as the callback, so key descriptor objects built during the
 * load become designer components. Design and Themes find external tools through registry values
 * read by GetRegistrySetting, and each action catches its exceptions and hands them to
 * DisplayError.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics;
using Microsoft.Win32;
using System.IO;
using System.Reflection;

namespace Renvaren.Controls.Keyboard.Design {
	using Renvaren.Controls.Keyboard;
	
	[LicenseProvider("Renvaren.License.RenvarenLicenseProvider, Renvaren.License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=7444f602060105f9")]
	public class CustomKeyboardDesigner : ControlDesigner {

		#region Constructor

		/// <summary>
		/// Built once in the constructor; Verbs wraps this same array in a new collection on each
		/// get.
		/// </summary>
		private DesignerVerb [] m_verbs;

		/// <summary>
		/// Created once and reused by every Load and Save; both dialogs filter for XML files with
		/// an all-files fallback.
		/// </summary>
		private OpenFileDialog ofd;
		private SaveFileDialog sfd;
		/// <summary>
		/// GetRegistrySetting searches MFTRegName in both hives first and falls back to this key
		/// only in the current user hive.
		/// </summary>
		private static readonly string MFT2010RegName = @"Software\Renvaren\Renvaren MobileForms Toolkit 2010";
		private static readonly string MFTRegName = @"Software\Renvaren\Renvaren MobileForms Toolkit - Windows Mobile";
		public override void Initialize(IComponent component) {
			base.Initialize(component);
			License license = null;
			// An ArgumentException from validation is treated like a missing license, so both
			// cases end in the same LicenseException and the designer does not initialize.
			try {
				license = LicenseManager.Validate(this.GetType(), this.Component);
			} catch (ArgumentException) {
				license = null;
			}

			if (license == null) {
				throw new LicenseException(this.Component.GetType(), this.Component, this.Component.GetType().Name + ": License provider not found. Please reinstall Renvaren MobileForms Toolkit.");
			}
		}

		public CustomKeyboardDesigner() {
			m_verbs = new DesignerVerb[] {
											new DesignerVerb("Themes", new EventHandler(OnThemes)), 
											new DesignerVerb("Load", new EventHandler(OnLoad)), 
											new DesignerVerb("Save", new EventHandler(OnSave)), 
											new DesignerVerb("Design", new EventHandler(OnDesign))
										  };
			ofd = new OpenFileDialog();
			ofd.Filter = "XML files|*.xml|All files|*.*";
			sfd = new SaveFileDialog();
			sfd.Filter = "XML files|*.xml|All files|*.*";
		}
		/// <summary>
		/// Removes the key descriptor components that CFInstantiate added to the designer container
		/// before the base designer is disposed.
		/// </summary>
		protected override void Dispose(bool disposing) {
			DestroyKeyDescriptors();
			base.Dispose (disposing);
		}
		/// <summary>
		/// Walks Control.KeyboardLayouts and each layout's KeyDescriptors by reflection and
		/// destroys every descriptor through the designer host; nothing happens when Control or its
		/// layout list is null.
		/// </summary>
		private void DestroyKeyDescriptors() {
			IDesignerHost iDesignerHost = GetService(typeof(IDesignerHost)) as IDesignerHost;
			if (Control != null) {
				IList layouts = (IList)ReflectionHelper.GetPropertyValue(Control, "KeyboardLayouts");
				if (layouts != null) {
					foreach (object layout in layouts) {
						IList keydescs = (IList)ReflectionHelper.GetPropertyValue(layout, "KeyDescriptors");
						foreach (IComponent kd in keydescs) {
							iDesignerHost.DestroyComponent(kd);
						}

					}
				}
			}
		}
		
		/// <summary>
		/// Raised by OnDesign when no external designer path is registered, and caught there
		/// separately to show a dedicated message instead of the generic error.
		/// </summary>
		internal class DesignerException : Exception {
			internal DesignerException() : base("Designer not found!") {}
		}

			
		#endregion

		#region Override

		protected override void PreFilterProperties(IDictionary properties) {
			base.PreFilterProperties (properties);
		}
		protected override void PostFilterProperties(IDictionary properties) {
			base.PostFilterProperties (properties);
		}

		public override DesignerVerbCollection Verbs {
			get {
				return new DesignerVerbCollection(m_verbs);
			}
		}

		/// <summary>
		/// Callback invoked by the control's LoadXml. A Keyboard object tears down the existing
		/// descriptor components, while a KeyDescriptor is added to the designer container so the
		/// designer tracks it as a component.
		/// </summary>
		private void CFInstantiate(object obj, object obj2) {
			IDesignerHost idh = GetService(typeof(IDesignerHost)) as IDesignerHost;
			if (ReflectionHelper.IsType(obj, "Keyboard")) {
				DestroyKeyDescriptors();
				return;
			}
			if (ReflectionHelper.IsType(obj, "KeyDescriptor")) {
				object newKD = null;
				if (obj == null || !ReflectionHelper.IsType(obj, "KeyDescriptor")) {
					obj = ReflectionHelper.CreateInstance("KeyDescriptor", new Type[0], null);
				}

				newKD = obj;
				try {
					// A failure to add, such as a name already used in the container, is shown to
					// the user and the load goes on.
					idh.Container.Add((IComponent)newKD);
				} catch (Exception exc) {
					MessageBox.Show(exc.Message, "CustomKeyboard Design-Time Support");
				}
				// The Compact Framework design service type is resolved by name at run time; when
				// it or the service is absent, the instance filter registration is skipped.
				Type t = Type.GetType("Microsoft.CompactFramework.Design.ICreateInstanceService, Microsoft.CompactFramework.Design, Version=8.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a");
				object o = null;
				if (t != null)
					o = GetService(t);
				if (o != null) {
					MethodInfo methRCIF = t.GetMethod("RegisterInstanceFilter", new Type[] { typeof(IServiceProvider), typeof(object), typeof(bool), typeof(bool) });
					methRCIF.Invoke(o, new object[] { Control.Site, obj, true, false });
				}
			}
		}
	
		/// <summary>
		/// Same sequence as LoadXml but with a file chosen by the user; the change notifications
		/// bracket the reload so the designer can undo it as one change.
		/// </summary>
		protected void OnLoad(object sender, EventArgs e) {
			try {
				if (ofd.ShowDialog() == DialogResult.OK) {
					IComponentChangeService componentChangeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
					if(componentChangeService != null) {
						// notify the designer that the component is changed: necessary for Undo / Redo functionality
						componentChangeService.OnComponentChanging(Control, null);
					}
					// The callback delegate type is nested in the control class and resolved by
					// name, then bound to this designer's private CFInstantiate method.
					Type t = Type.GetType("Renvaren.Controls.Keyboard.CustomKeyboard+DesignTimeCallback");
					MethodInfo methCFInstantiate = this.GetType().GetMethod("CFInstantiate", BindingFlags.Instance | BindingFlags.NonPublic);
					MethodInfo methLoadXml = Control.GetType().GetMethod("LoadXml", new Type[] { typeof(string), t});
					methLoadXml.Invoke(Control, new object[] { ofd.FileName, Delegate.CreateDelegate(t, this, methCFInstantiate) });
					if (componentChangeService != null) { 
						//inform the designer that the component has been changed
						componentChangeService.OnComponentChanged(Control, null, null,null);
					}
				}
			}
			catch (Exception exc) {
				DisplayError(exc);
			}
		}
		/// <summary>
		/// Only writes the control's current state to the chosen file; the component itself is not
		/// changed, so no change notifications are raised.
		/// </summary>
		protected void OnSave(object sender, EventArgs e) {
			try {
				if (sfd.ShowDialog() == DialogResult.OK) {
					CustKeyboardXMLSerializer.SaveXml(sfd.FileName, Control);
				}
			}
			catch (Exception exc) {
				DisplayError(exc);
			}
		}
		/// <summary>
		/// Round-trips the control through an external tool. The current state is saved to a
		/// temporary file, and the program named by the CustomKeyboard DesignerAssembly registry
		/// value is run on it. The file is reloaded only if the tool exits with the numeric value
		/// of DialogResult.OK, which is 1.
		/// </summary>
		protected void OnDesign(object sender, EventArgs e) {
			string path = null;
			try {
				path = Path.GetTempFileName();
				CustKeyboardXMLSerializer.SaveXml(path, Control);
				string designerPath = GetRegistrySetting("CustomKeyboard", "DesignerAssembly", null) as string;
				if (designerPath == null)
					throw new CustomKeyboardDesigner.DesignerException();

				// The path is quoted so a folder containing spaces reaches the tool as one
				// argument; WaitForExit blocks the designer until the tool closes.
				Process p = Process.Start(designerPath, '\"' + path + '\"');
				p.WaitForExit();

				object exitCode = p.ExitCode;
				int ok = Convert.ToInt32(DialogResult.OK);
				if (ok == Convert.ToInt32(exitCode))
					LoadXml(path);

			}
			catch (CustomKeyboardDesigner.DesignerException) {
				MessageBox.Show("CustomKeyboard Designer was not found.\nThe Designer is a bonus tool for CustomKeyboard Profesional licence.\n\nConsult www.toolkit-vendor.example/developer for further assistance.", "No designer." );
			}
			catch (Exception exc) {
				DisplayError(exc);
			}
			finally {
				// Runs on every path; a failed delete is swallowed so it cannot replace the
				// exception already being handled.
				try {
					if ( path != null)
						File.Delete( path );
				}
				catch {}
			}
		}
		/// <summary>
		/// Path, ThemeDialog and ThemeClass are required. The two theme folder values may be
		/// missing, in which case they add nothing to the concatenated paths, since a null string
		/// concatenates as empty.
		/// </summary>
		protected void OnThemes(object sender, EventArgs e) {
			try {
				string AssemblyPath = GetRegistrySetting(null, "Path", null) as string;
				string dialogName = GetRegistrySetting( null, "ThemeDialog", null) as string;
				string className = GetRegistrySetting( null, "ThemeClass", null) as string;
				string relativeThemeDir = GetRegistrySetting( null, "Themes", null) as string;
				string themeDir = GetRegistrySetting( null, "CustomKeyboardThemes", null) as string;

				if (AssemblyPath == null || dialogName == null || className == null)
					throw new Exception("Registry not found. Please reinstall Mobile Forms Toolkit.");

				// Plain concatenation without separators, so the values must carry their own
				// backslashes. For example, C:\Kit plus \Themes\ plus Keyboard gives
				// C:\Kit\Themes\Keyboard.
				string fullPath = AssemblyPath + relativeThemeDir + themeDir;

				Assembly assembly = Assembly.LoadFile( AssemblyPath + @"\" + dialogName );
				Type t = assembly.GetType( className );
				// The form class needs a constructor taking the theme folder path. On OK, its
				// XmlPath property is read by reflection and appended to the same base folder to
				// locate the file to load.
				Form themeForm = Activator.CreateInstance( t, new object[]{fullPath} ) as Form;
				DialogResult r = ShowDialog(themeForm);
				if (r == DialogResult.OK) {
					string filename = AssemblyPath + relativeThemeDir + themeForm.GetType().GetProperty("XmlPath").GetValue(themeForm, null);
					LoadXml(filename);
				}
			}
			catch (Exception exc) {
				DisplayError(exc);
			}


		}





		#endregion
		#region private methods
		/// <summary>
		/// Reloads the control through its own LoadXml, wrapped in change notifications so the
		/// designer records the reload for undo.
		/// </summary>
		private void LoadXml(string fileName) {	
			IComponentChangeService componentChangeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
			if(componentChangeService != null) {
				// notify the designer that the component is changed: necessary for Undo / Redo functionality
				componentChangeService.OnComponentChanging(Control, null);
			}
			Type t = Type.GetType("Renvaren.Controls.Keyboard.CustomKeyboard+DesignTimeCallback");
			MethodInfo methCFInstantiate = this.GetType().GetMethod("CFInstantiate", BindingFlags.Instance | BindingFlags.NonPublic);
			MethodInfo methLoadXml = Control.GetType().GetMethod("LoadXml", new Type[] { typeof(string), t});
			methLoadXml.Invoke(Control, new object[] { fileName, Delegate.CreateDelegate(t, this, methCFInstantiate) });
			if (componentChangeService != null) { 
				//inform the designer that the component has been changed
				componentChangeService.OnComponentChanged(Control, null, null,null);
			}
	
		}
		/// <summary>
		/// Prefers IUIService so the development environment parents the dialog; otherwise it falls
		/// back to a plain modal dialog owned by the component.
		/// </summary>
		private DialogResult ShowDialog(Form dialog) {
			IUIService service = this.Component.Site.GetService(typeof(IUIService)) as IUIService;
			if (service != null)
				return service.ShowDialog(dialog);

			return dialog.ShowDialog(this.Component as IWin32Window);
		}

		private DesignerActionListCollection m_actionLists;
		/// <summary>
		/// Built lazily on the first ActionLists request; AutoShow makes the smart-tag panel open
		/// automatically.
		/// </summary>
		private void BuildActionLists() {
			m_actionLists = new DesignerActionListCollection();
			m_actionLists.Add(new CustomKeyboardActionList(this));
			m_actionLists[0].AutoShow = true;
		}
		public override DesignerActionListCollection ActionLists {
			get {
				if (m_actionLists == null)
					BuildActionLists();
				return m_actionLists;
			}
		}
		/// <summary>
		/// Smart-tag front end for the same four actions. Each item names a public method of this
		/// class by string, so the strings must match the method names exactly.
		/// </summary>
		private class CustomKeyboardActionList : DesignerActionList {
			CustomKeyboardDesigner m_owner;
			public CustomKeyboardActionList(CustomKeyboardDesigner owner) : base(owner.Component) {
				m_owner = owner;
			}
			public override DesignerActionItemCollection GetSortedActionItems() {
				DesignerActionItemCollection verbs = new DesignerActionItemCollection();

				// The final true also lists each item as a designer verb.
				verbs.Add( new DesignerActionMethodItem(this, "OnThemes", "Themes" , true) );
				verbs.Add( new DesignerActionMethodItem(this, "OnLoad", "Load" , true) );
				verbs.Add( new DesignerActionMethodItem(this, "OnSave", "Save" , true) );
				verbs.Add( new DesignerActionMethodItem(this, "OnDesign", "Design" , true) );

				return verbs;
			}
			public void OnLoad() {
				m_owner.OnLoad(this, EventArgs.Empty);
			}
			public void OnSave() {
				m_owner.OnSave(this, EventArgs.Empty);
			}
			public void OnDesign() {
				m_owner.OnDesign(this, EventArgs.Empty);
			}
			public void OnThemes() {
				m_owner.OnThemes(this, EventArgs.Empty);
			}


		}


		/// <summary>
		/// Checks MFTRegName under the current user, then under the local machine, then
		/// MFT2010RegName under the current user, returning defaultValue when none holds the value.
		/// </summary>
		private static object GetRegistrySetting(string subkeyName, string name, object defaultValue) {
			object val = GetRegistryValue(Registry.CurrentUser, MFTRegName, subkeyName, name);
			if (val == null)
				val = GetRegistryValue(Registry.LocalMachine, MFTRegName, subkeyName, name);

			if (val == null)
				val = GetRegistryValue(Registry.CurrentUser, MFT2010RegName, subkeyName, name);

			if (val == null)
				return defaultValue;

			return val;
		}

		/// <summary>
		/// A null or empty subkey reads from rootName itself; otherwise Path.Combine joins them
		/// with a backslash, so CustomKeyboard opens rootName\CustomKeyboard. A missing key yields
		/// null, and an opened key is closed after reading.
		/// </summary>
		private static object GetRegistryValue(RegistryKey rootKey, string rootName, string subkeyName, string name) {
			object val = null;
			RegistryKey regKey = rootKey.OpenSubKey(string.IsNullOrEmpty(subkeyName) ? rootName : Path.Combine(rootName, subkeyName));
			if (regKey != null) {
				val = regKey.GetValue(name);
				regKey.Close();
			}
			return val;
		}
		#endregion
	}
}
