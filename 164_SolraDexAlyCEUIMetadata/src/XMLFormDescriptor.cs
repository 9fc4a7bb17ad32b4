/*
 * Turns an XML form definition into a tree of control descriptors rooted at this form descriptor.
 * The constructor only parses the text. Init then reads the root attributes into FormInfo, size
 * and toolbar flag, and walks the Widget, Container and Menu children recursively through the
 * Create* factories and SetBindingsFromXElement. While walking, it collects numeric message codes
 * into a list that is sent to the message composer in one call. Context menus are built in a
 * second pass. Controls that named a menu through their contextMenu attribute are then given their
 * own clone of it.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Xml.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.DTO.Commands;
using SolraDex.AlyCE.Shared.Enums;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;
using SolraDex.AlyCE.UI.Common.Descriptors.Menu;
using SolraDex.AlyCE.UI.Common.Descriptors.Panels;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Components;

namespace SolraDex.AlyCE.UI.Metadata
{
    /// <summary>
    /// Clase che descrive la form dal file XML
    /// </summary>
    public class XMLFormDescriptor : ContainerControlDescriptor, IFormDescriptor
    {

        #region fields

        /// <summary>
        /// The parsed XML, set once by the constructor and read only by Init; nothing is
        /// interpreted until Init runs.
        /// </summary>
        private readonly XDocument _document;
        /// <summary>
        /// Maps each control whose XML carries a contextMenu attribute to that menu id.
        /// SetCommonProperties fills it during the tree walk and FinalizeControlsWithContextMenu
        /// consumes it.
        /// </summary>
        private readonly IDictionary<IWithContextMenuDescriptor, string> _controlsWithContextMenu = new Dictionary<IWithContextMenuDescriptor, string>();
        /// <summary>
        /// Context menu descriptors keyed by their XML id, filled by InitContextMenu.
        /// Dictionary.Add throws on a duplicate id, so menu ids must be unique within the form.
        /// </summary>
        private readonly IDictionary<String, TMSContextMenuDescriptor> _availableContextMenu = new Dictionary<String, TMSContextMenuDescriptor>();
        /// <summary>
        /// Null until Init(XElement) builds it, so FormInfo returns null before Init has been
        /// called.
        /// </summary>
        private FormDescriptorInfo _formDescriptorInfo;

        /// <summary>
        /// Message codes gathered from caption, groupNameId and infoLineId values during the tree
        /// walk. Only parsed numbers are added, and the same code may appear more than once.
        /// </summary>
        private readonly List<long?> _listIds = new List<long?>();
        #endregion

        #region constructor/destructors

        /// <summary>
        /// Fails fast on null, and XDocument.Parse throws on malformed XML. Init must be called
        /// afterwards to build the descriptor tree.
        /// </summary>
        public XMLFormDescriptor(String xml)
            : base("form")
        {
            if (xml == null)
                throw new ArgumentNullException("xml");

            this._document = XDocument.Parse(xml);
        }

        /// <summary>
        /// Avvia la procedura di inizializzazione della form a partire dall'XML caricato nel constructor.
        /// </summary>
        public void Init()
        {
            // Runs first because it creates _formDescriptorInfo. Later steps such as
            // InitGroupNameId and InitItemId read FormName from it in their error messages.
            this.Init(this._document.Root);
            // The root's own attributes and Property bindings were handled above, so this pass
            // only builds the child controls, with this form as the top container.
            this.Init(this._document.Root, this);
            // Sent after the whole tree has been walked so that every code collected by
            // InitElementId goes out in a single call.
            CacheDescriptorsId();

            // Starts with addToParent false, so context menus found directly under the root are
            // registered by id but are not added to the form as children.
            this.InitContextMenu(this._document.Root, this, false);
        
            // Must follow both passes: every contextMenu reference is collected during the tree
            // walk and every menu during InitContextMenu, and a reference to an unknown id throws
            // here.
            FinalizeControlsWithContextMenu();
            // The lookup tables are only needed while Init runs, so they are emptied once the
            // menus have been attached.
            ClearContextMenuDictionary();

        }

        #endregion

        #region properties

        /// <summary>
        /// Metodo virtuale che ritorna FormDescriptorInfo relativo a questa form.
        /// 
        /// </summary>
        public virtual FormDescriptorInfo FormInfo
        {
            get { return this._formDescriptorInfo; }
        }

        /// <summary>
        /// Stays false unless the root element has a toolbar attribute that Boolean.Parse reads as
        /// true. Any other text throws a FormatException from Init.
        /// </summary>
        public bool ToolbarEnabled { get; private set; }

        #endregion

        #region helper

        private void CacheDescriptorsId()
        {
            // Hands every collected code, duplicates included, to the message composer in one
            // call.
            FrameworkServices.MessageComposer.CacheDescriptionsFromCodes(_listIds);
        }

        /// <summary>
        /// Inizializza questo descrittore a partire dall'XML fornito. Usa descrittori già esistenti.
        /// The values of descriptor properties are set via XML bindings (see 'SetBinding').
        /// </summary>
        /// <param name="documentRoot">Representing the root of the XML document.</param>
        protected virtual void Init(XElement documentRoot)
        {
            if (documentRoot == null)
                throw new ArgumentNullException("documentRoot");

            // formName is mandatory. The exception text identifies the form by its first attribute
            // because there is no name to show.
            var formNameAttribute = documentRoot.Attribute("formName");
            if (formNameAttribute == null)
                throw new ArgumentException(String.Format("Attributo mancante formName nella form con id {0}", documentRoot.FirstAttribute), "documentRoot");

            String formName = formNameAttribute.Value;
            Debug.Assert(!String.IsNullOrEmpty(formName));

            ViewModelEnum viewModelType = ViewModelEnum.CommonView;
            var viewModelTypeAttribute = documentRoot.Attribute("viewModelType");
            // Enum.TryParse here is case-sensitive. A missing attribute keeps CommonView, while a
            // present but unparsable value throws.
            if (viewModelTypeAttribute != null && !Enum.TryParse(viewModelTypeAttribute.Value, out viewModelType))
                throw new ArgumentOutOfRangeException("documentRoot", String.Format("E' stato specificato un valore errato di viewModelType nella form {0}",
                                                                                    formName));

            var componentNameAttribute = documentRoot.Attribute("componentName");
            String componentName = componentNameAttribute != null
                                       ? componentNameAttribute.Value
                                       : null;

            // The explicit XAttribute-to-int casts make width and height mandatory: a missing
            // attribute throws ArgumentNullException and non-integer text throws FormatException.
            int width = (int)documentRoot.Attribute("width");
            int height = (int)documentRoot.Attribute("height");

            var toolbarAttribute = documentRoot.Attribute("toolbar");
            if (toolbarAttribute != null)
            {
                // Boolean.Parse accepts "true" or "false" in any letter case and throws on any
                // other text.
                ToolbarEnabled = Boolean.Parse(toolbarAttribute.Value);
            }

            // The info object is created before GetIdVoceTs is called, because that method's
            // warning reads FormName from it.
            this._formDescriptorInfo = new FormDescriptorInfo(formName, componentName, viewModelType);
            //Init for modelForm property
            this._formDescriptorInfo.IdVoceTs = this.GetIdVoceTs(documentRoot);

            ((ILayoutInfoSet)this.LayoutInfo).Size = new Size(width, height);

            // The root's Property children bind onto the form descriptor itself. The root never
            // passes through InitElementId, so its caption code is not added to _listIds.
            this.SetBindingsFromXElement(documentRoot, this);
        }

        private long? GetIdVoceTs(XElement documentRoot)
        {
            // Returns null with a warning when idVoceTs is absent, the parsed number when it is an
            // integer, and throws for any other text. For example "42" gives 42, while "4a"
            // throws.
            var idAttribute = documentRoot.Attribute("idVoceTs");

            if (idAttribute == null)
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("IdVoceTs non trovato in '{0}'", this._formDescriptorInfo.FormName);

                return null;
            }

            string idVoceTsAsString = idAttribute.Value;

            long id;

            if (long.TryParse(idVoceTsAsString, out id))
                return id;

            string message = String.Format("IdVoceTs '{0}' deve essere un intero", idVoceTsAsString);

            if (Logger.IsErrorEnabled())
                Logger.Error(message);

            throw new ArgumentException(message, "documentRoot");
        }

        /// <summary>
        /// Initializes the descriptor based on the provided XML. Uses already existing
        /// descriptors. The values of descriptor properties are set via XML bindings (see 'SetBinding').
        /// </summary>
        /// <param name="documentRoot">Representing the root of the XML document.</param>
        /// <param name="container">Il descrittore del container.</param>
        private void Init(XContainer documentRoot, ContainerControlDescriptor container)
        {
            if (documentRoot == null)
                throw new ArgumentNullException("documentRoot");
            if (container == null)
                throw new ArgumentNullException("container");

        	const string containerElementName = "Container";
        	const string menuElementName = "Menu";

			// Because && binds tighter than ||, the TMSContext test applies only to Menu elements.
			// Every Widget and Container child is kept, and a Menu is kept unless its type starts
			// with TMSContext; those menus are built later by InitContextMenu.
			var elements = documentRoot.Elements().Where(x => // "Widget" viene stampato "forzatamente" ad esempio nei controlli, del mirror form, che devono venir saltati
                                                              string.Equals("Widget", x.Name.ToString())
                                                              || string.Equals(containerElementName, x.Name.ToString())
                                                              || string.Equals(menuElementName, x.Name.ToString())
                                                              && !x.Attribute("type").Value.StartsWith("TMSContext"));

            //Parse root recursively
			this.InitElements(elements, container);
		}


		private IEnumerable<ControlDescriptor> InitElements(IEnumerable<XElement> elements, ContainerControlDescriptor container)
		{
			IList<ControlDescriptor> controlCreated = new List<ControlDescriptor>();
			// For each element the order is: collect its message codes, create the descriptor,
			// apply its bindings, recurse into its children if it is a container, and only then
			// add it to the parent.
			foreach (XElement element in elements)
			{
				this.InitElementId(element);

				ControlDescriptor controlDescriptor = this.CreateControlDescriptor(element, container);
				this.SetBindingsFromXElement(element, controlDescriptor);

				controlCreated.Add(controlDescriptor);

				var nestedContainer = controlDescriptor as ContainerControlDescriptor;
				// Only direct Widget, Container and Menu children are picked up here. A splitter's
				// LeftTop and RightBottom wrappers do not match that filter, so the panels
				// CreateSplitter already filled are not visited twice.
				if (nestedContainer != null)
					this.Init(element, nestedContainer);

				container.Add(controlDescriptor);
			}

			// The created descriptors are returned so that CreateSplitter can tag the controls of
			// each panel.
			return controlCreated;
		}

        private void InitElementId(XElement element)
        {
			if (element == null)
				throw new ArgumentNullException("element");

            // Only gathers numeric codes for the bulk cache call. The descriptor properties
            // themselves are set later by the Create* methods and by SetBindingsFromXElement.
            CacheCaptionId(element);
            CacheGroupNameId(element);
            CacheInfoLineId(element);
        }

        private void CacheGroupNameId(XElement xElement)
        {
            if (xElement == null)
                throw new ArgumentException("xElement");

            var groupNameIdAttribute = xElement.Attribute("groupNameId");

            // A "$" prefix marks literal text rather than a code, so it is skipped. A non-numeric
            // value only logs a warning here, although InitGroupNameId later throws for the same
            // value on elements that use it.
            if (groupNameIdAttribute == null || groupNameIdAttribute.Value.StartsWith("$"))
                return;

            long groupNameId;

            if (!long.TryParse(groupNameIdAttribute.Value, out groupNameId))
            {
                if (Logger.IsWarnEnabled())
                    Logger.Warn("Invalid 'groupNameId' attribute value: '{0}'", groupNameIdAttribute.Value);
            }
            else
            {
                this._listIds.Add(groupNameId);
            }
        }

        /// <summary>
        /// Serch and collect all caption ids (from attribute 'caption')
        /// </summary>
        /// <param name="xElement"></param>
        private void CacheCaptionId(XElement xElement)
        {
            if (xElement == null)
                throw new ArgumentException("xElement");

            // Looks for a child Property whose name is "caption". A value starting with "$" or "#"
            // is literal text or a binding path and is not collected.
            var captionProperty = xElement.Elements("Property").FirstOrDefault(a => a.Attribute("name").Value.Equals("caption"));
            if (captionProperty == null)
                return;

            var captionIdAttribute = captionProperty.Attribute("value");
            if (null != captionIdAttribute && !(captionIdAttribute.Value.StartsWith("$") || captionIdAttribute.Value.StartsWith("#")))
            {
                // Any other caption value must be an integer: long.Parse throws on text such as
                // "abc", which stops Init.
                this._listIds.Add(long.Parse(captionIdAttribute.Value));
            }
        }

        private void CacheInfoLineId(XElement xElement)
        {
            if (xElement == null)
                throw new ArgumentException("xElement");

            var infoLineIdAttribute = xElement.Attribute("infoLineId");

            // Same rule as for groupNameId: "$" values are skipped and non-numeric values only
            // warn. InitializeInfoLine later throws on the same non-numeric value.
            if (infoLineIdAttribute != null && !infoLineIdAttribute.Value.StartsWith("$"))
            {
                long infoLineId;
                if (!long.TryParse(infoLineIdAttribute.Value, out infoLineId))
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("Invalid 'infoLineId' attribute value: '{0}'", infoLineIdAttribute.Value);
                }
                else
                {
                    this._listIds.Add(infoLineId);
                }
            }
        }

        private void InitContextMenu(XContainer current, ContainerControlDescriptor container, bool addToParent)
        {
			if (current == null)
				throw new ArgumentNullException("current");
			if (container == null)
				throw new ArgumentNullException("container");

            // Only direct Menu children of the current node whose type is exactly TMSLookup or
            // starts with TMSContext are picked up. A Menu without a type attribute is skipped,
            // and context menus nested inside containers are not searched.
            var contextMenues = current.Elements()
                .Where(
                    x =>
                    {
                        var name = x.Name.LocalName;
                        
                        // Cerco solo Menu !
                        if(!string.Equals("Menu", name))
                        {
                            return false;
                        }

                        var attrType = x.Attribute("type");

                        if (attrType == null)
                        {
                            return false;
                        }
                        // che abbiano l'Attributo Type
                        // che inizino con TMSContext...
                        var type = attrType.Value;
                        if(string.Equals("TMSLookup", type))
                            return true;

                        return type.StartsWith("TMSContext");
                    }
                );
		

            foreach (var element in contextMenues)
            {
                var controlDescriptor = this.CreateContextMenuDescriptor(element);
                this.SetBindingsFromXElement(element, controlDescriptor);

                var baseMenuDescriptor = controlDescriptor as BaseMenuDescriptor;

                // Menu descriptors recurse with addToParent true, so their items, submenus and
                // separators become children of that menu.
                if (baseMenuDescriptor != null)
				    this.InitContextMenu(element, baseMenuDescriptor, true);


                var contextMenuDescriptor = controlDescriptor as TMSContextMenuDescriptor;

                if (contextMenuDescriptor != null)
                {
                    var idAttribute = element.Attribute("id");
                    // Only top-level menu descriptors become targets of contextMenu references. A
                    // second menu with the same id makes Dictionary.Add throw.
                    this._availableContextMenu.Add(idAttribute.Value, contextMenuDescriptor);
                }
                // At the root this is false, so a menu is reachable only through the id table and
                // never becomes a child of the form.
                if(addToParent)
                    container.Add(controlDescriptor);
            }
        }

        private void FinalizeControlsWithContextMenu()
        {
            foreach (var kvp in this._controlsWithContextMenu)
            {
                var control = kvp.Key;
                var contextMenuId = kvp.Value;
                
                // Every reference must resolve. A contextMenu attribute that names a missing menu
                // fails Init with ArgumentOutOfRangeException.
                if (!this._availableContextMenu.ContainsKey(contextMenuId))
                    throw new ArgumentOutOfRangeException(String.Format("Expected ContextMenu '{0}' not found", contextMenuId));

                // Each control receives its own Clone, so two controls that name the same menu do
                // not share one descriptor instance.
                var contextMenu = (TMSContextMenuDescriptor) this._availableContextMenu[contextMenuId].Clone();

                control.ContextMenu = contextMenu;
            }
        }

		/// <summary>
		/// Creates a new instance of a <code>ControlDescriptor</code> based on the supplied Xml element. For a
		/// full list of supported controls see the 'Descriptors' folder.
		/// </summary>
		/// <param name="xElement">Represents an XML element</param>
		/// <param name="parent"></param>
		/// <returns>A control descriptor describing a new instance of a control</returns>
		private ControlDescriptor CreateControlDescriptor(XElement xElement, ContainerControlDescriptor parent)
		{
			if (xElement == null)
				throw new ArgumentNullException("xElement");

			String elementType = xElement.Attribute("type").Value;

			const string containerString = "Container";
			const string menuString = "Menu";

			// Dispatch first goes by element name (Container, Menu, otherwise a widget) and then
			// by the type attribute. An unknown type throws, and a missing type attribute fails on
			// .Value.
			if (string.Equals(containerString, xElement.Name.ToString()))
			{
				switch (elementType)
				{
					case "TMSFrame":
						return CreateFrame(xElement);
					case "Sidebar":
					case "Tabber":
						return CreateContainer(xElement);
					case "ContainerItem":
						return CreateContainerItem(xElement, parent);
					case "TMSRadioButtons":
						return CreateRadioButtons(xElement);
					case "TMSSplitterContainer":
						return CreateSplitter(xElement);
					default:
						throw new ArgumentOutOfRangeException(String.Format("Container unknown: {0}", elementType));
				}
			}
			
			if (string.Equals(menuString, xElement.Name.ToString()))
			{
				switch (elementType)
				{
					case "TMSSideBarMenu":
						return CreateSideBarMenu(xElement);
					case "TMSSideBarMenuItem":
						return CreateSideBarMenuItem(xElement);
					default:
						throw new ArgumentOutOfRangeException(String.Format("Menu unknown: {0}", elementType));
				}
			}
			
			// Any element that is neither a Container nor a Menu, which in practice means a
			// Widget, is handled by this switch.
			switch (elementType)
			{
				case "TMSTitleBar":
					return CreateTitleBar(xElement);
				case "TMSLabel":
					return CreateLabel(xElement);
				case "TMSValue":
					return CreateValue(xElement);
				case "TMSLookup" :
					return CreateLookup(xElement);
				case "TMSButton":
					return CreateButton(xElement);
				case "TMSGrid":
					return CreateGrid(xElement);
				case "TMSComboBox":
					return CreateComboBox(xElement);
				case "TMSList":
					return CreateList(xElement);
				case "TMSRadioButton":
					return CreateRadioButton(xElement);
				case "TMSToolbar":
					return CreateToolbar(xElement);
				case "TMSToolbarGrid":
					return CreateToolbarGrid(xElement);
				default:
					throw new ArgumentOutOfRangeException(String.Format("Widget unknown: {0}", elementType));
			}
		}

		private ControlDescriptor CreateContextMenuDescriptor(XElement xElement)
		{
			if (xElement == null)
				throw new ArgumentNullException("xElement");

			XName elementName = xElement.Name;
			if (!String.Equals("Menu", elementName.LocalName))
				throw new ArgumentException("Expected 'Menu' element only", "xElement");

			XAttribute elementType = xElement.Attribute("type");

			if (elementType == null)
				throw new ArgumentException("Expected 'type' attribute not null", "xElement");

			String type = elementType.Value;

			// The types accepted inside context menus. TMSLookup is built with the same factory
			// used for ordinary widgets.
			switch (type)
			{
				case "TMSContextMenu":
					return this.CreateContextMenu(xElement);
				case "TMSContextMenuItem":
					return this.CreateContextMenuItem(xElement);
				case "TMSLookup":
					return this.CreateLookup(xElement);
				case "TMSContextSubMenu":
					return this.CreateContextSubMenu(xElement);
				case "TMSContextMenuSeparator":
					return this.CreateContextMenuSeparator(xElement);
				default:
					throw new ArgumentOutOfRangeException(String.Format("Menu unknown: {0}", type));
			}
		}



    	/// <summary>
		/// Metodo virtuale che ritorna un <code>IPropertyDescriptor</code>.
		/// </summary>
		/// <param name="xElement"></param>
		/// <returns></returns>
		protected virtual IPropertyDescriptor CreatePropertyDescriptor(XElement xElement)
		{
			// Returns null with a debug message in this class. A subclass that overrides it
			// supplies property metadata, and lookups, values, labels and combo boxes change their
			// behaviour only when it returns non-null.
			Debug.WriteLine("has not been overriden");
			return null;
		}

        private ControlDescriptor CreateFrame(XElement xElement)
        {
            var frame = new TMSFrameDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

            this.SetCommonProperties(frame, xElement);

            var hasBorderAttribute = xElement.Attribute("hasBorder");
            if (hasBorderAttribute != null)
            {
                // Boolean.Parse throws on anything but true or false. When the attribute is
                // absent, HasBorder keeps the descriptor's default.
                frame.HasBorder = Boolean.Parse(hasBorderAttribute.Value);
            }

            return frame;
        }

        private ControlDescriptor CreateSplitter(XElement xElement)
        {
            var id = string.Format("{0}", xElement.Attribute("id").Value);
            var container = new TMSSplitterContainerDescriptor(id);
            this.SetCommonProperties(container, xElement);

            // ora mi aspetto che non siano NULL
            var orientationAttribute = xElement.Attribute("orientation");
            if (null == orientationAttribute)
                throw new ArgumentNullException(String.Format("orientation of {0} cannot be NULL",id));

            // Case-insensitive parse into the WPF Orientation enum, so "vertical" and "Vertical"
            // both work. An unknown name throws ArgumentException.
            var orientation = (Orientation)Enum.Parse(typeof(Orientation), orientationAttribute.Value,true);
            container.Orientation = orientation;
            
            var splitterDistanceAttribute = xElement.Attribute("splitterDistance");
            if(null == splitterDistanceAttribute)
                throw new ArgumentNullException(String.Format("splitterDistance of {0} cannot be NULL", id));

            container.SplitterDistance = int.Parse(splitterDistanceAttribute.Value);
            // se tutti questi requisiti iniziali saranno disatteti verrà lanciata ArgumentOutOfRangeException

            // adesso cerco i figli
            var subXelement = xElement.Elements().ToList().Where(x => !x.Name.ToString().Equals("Property"));
            // After Property children are ignored, exactly two children must remain. Three
            // children, or a single LeftTop, throws here.
            if (null == subXelement || subXelement.Count() != 2)
                throw new ArgumentOutOfRangeException(String.Format("child number of {0} cannot be NULL adn must be 2", id));

            // SingleOrDefault throws if two LeftTop elements exist. If both children are named
            // RightBottom, this finds none and throws ArgumentNullException.
            var leftTopXelement = subXelement.SingleOrDefault(x => x.Name.ToString().Equals("LeftTop"));
            if (null == leftTopXelement)
                throw new ArgumentNullException(String.Format("Left/Top panel not found in {0}", id));
            foreach (var controlDescriptor in this.InitElements(leftTopXelement.Elements(), container))
            {
                // Marks which panel each control belongs to. The splitter holds the controls of
                // both panels in one child list, and this tag is the only thing that separates
                // them.
                controlDescriptor.Tag = "lefttop";
            }

            var rightBottomXAttribute = subXelement.SingleOrDefault(x => x.Name.ToString().Equals("RightBottom"));
            if (null == rightBottomXAttribute)
                throw new ArgumentNullException(String.Format("Right/Bottom panel not found in {0}", id));
            foreach (var controlDescriptor in this.InitElements(rightBottomXAttribute.Elements(), container))
            {
                controlDescriptor.Tag = "rightbottom";
            }


            return container;
        }

        private void InitGroupNameId(IWithGroupName descriptor, XElement xElement)
        {
            var groupNameIdAttribute = xElement.Attribute("groupNameId");
            if (groupNameIdAttribute == null)
                return;

            String groupNameId;

            // A "$" prefix gives literal text, for example "$Totals" becomes "Totals" with a
            // warning. Otherwise the value must be a long, which the message composer turns into a
            // description; non-numeric text throws.
            if (!groupNameIdAttribute.Value.StartsWith("$"))
            {
                long groupNameIdL;
                
                if (!long.TryParse(groupNameIdAttribute.Value, out groupNameIdL))
                    throw new ArgumentException(String.Format("Form {0} component {1} expected long type in groupNameId",
                    												_formDescriptorInfo.FormName,
                    												xElement.Attribute("id")));

                groupNameId = FrameworkServices.MessageComposer.GetDescriptionFromCode(groupNameIdL);
            }
            else
            {
                groupNameId = groupNameIdAttribute.Value.Substring(1);
                
                if (Logger.IsWarnEnabled())
                {
                    String message = String.Format("Specified GropuNameId with $ token - {0}", groupNameIdAttribute.Value);
                    Logger.Warn(message);
                }
            }

            descriptor.GroupName = groupNameId;
        }
        private void InitItemId(IWithRevoke result, XElement xElement)
        {
            var itemIdAttribute = xElement.Attribute("ItemId");
            if (itemIdAttribute == null)
                return;

            long itemIdL;
            // An absent ItemId leaves the descriptor untouched. A present value must parse as a
            // long or Init throws.
            if (!long.TryParse(itemIdAttribute.Value, out itemIdL))
                throw new ArgumentException(String.Format("Form {0} component {1} expected long type in groupNameId", 
                                                            _formDescriptorInfo.FormName, xElement.Attribute("id")));
            result.ItemId = itemIdL;
        }

        private ControlDescriptor CreateContainerItem(XElement xElement, ControlDescriptor container)
        {
            var containerItem = new TMSContainerItemDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

            this.SetCommonProperties(containerItem, xElement);
            this.InitGroupNameId(containerItem, xElement);
            this.InitItemId(containerItem, xElement);

            // The parent must be a TMSContainerDescriptor, which is what Sidebar and Tabber
            // produce. Under any other parent the cast throws InvalidCastException.
            var parentTMSContainer = (TMSContainerDescriptor)container;
            containerItem.ParentType = parentTMSContainer.Type;
            
            return containerItem;
        }

        private ControlDescriptor CreateContainer(XElement xElement)
        {
            var container = new TMSContainerDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

            this.SetCommonProperties(container, xElement);

            var strType = xElement.Attribute("type").Value;
            // The type attribute ("Sidebar" or "Tabber") is parsed case-insensitively into the
            // container's own ContainerType enum.
            var containerType = (TMSContainerDescriptor.ContainerType)Enum.Parse(typeof(TMSContainerDescriptor.ContainerType), strType, true);
            container.Type = containerType;

            var withSplitterAttribute = xElement.Attribute("withSplitter");
            if (withSplitterAttribute == null)
                return container;

            bool withSplitter;
            if (!Boolean.TryParse(withSplitterAttribute.Value, out withSplitter))
            {
                if(Logger.IsWarnEnabled()) 
                    Logger.Warn("Invalid 'withSplitter' attribute value: '{0}'", withSplitterAttribute.Value);
                return container;
            }
            // splitterDistance is read only when withSplitter parses as true. An invalid
            // withSplitter only warns and returns the container without a splitter, but a
            // non-integer distance throws.
            if (!withSplitter)
                return container;
            
            container.WithSplitter = true;

        	withSplitterAttribute = xElement.Attribute("splitterDistance");
            if (withSplitterAttribute != null)
            {
                var splitterDistance = int.Parse(withSplitterAttribute.Value);
                container.SplitterDistance = splitterDistance;
            }
            return container;
        }

        private ControlDescriptor CreateRadioButtons(XElement xElement)
        {
            var container = new TMSRadioButtonsDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

            this.SetCommonProperties(container, xElement);

            return container;
        }

		private ControlDescriptor CreateButton(XElement xElement)
		{
			var button = new TMSButtonDescriptor(string.Format("{0}", xElement.Attribute("id").Value));
			this.SetCommonProperties(button, xElement);

			var isOperationAttribute = xElement.Attribute("isOperation");
			if (isOperationAttribute != null)
			{
				bool operation = Boolean.Parse(isOperationAttribute.Value);
				button.IsOperation = operation;
			}

			var buttonStyleAttribute = xElement.Attribute("buttonStyle");
			if (buttonStyleAttribute != null)
			{
				// buttonStyle is an integer cast straight to the enum, so any number is accepted
				// without a range check and non-numeric text throws.
				TMSButton.ButtonStyle style = (TMSButton.ButtonStyle) Int32.Parse(buttonStyleAttribute.Value);
				button.ButtonStyle = style;
			}

			// Runs after buttonStyle has been applied, so image is read only for Image or
			// ImageAndText styles; with any other style the image attribute is ignored.
			if (button.ButtonStyle == TMSButton.ButtonStyle.Image || button.ButtonStyle == TMSButton.ButtonStyle.ImageAndText)
			{
				var imageAttribute = xElement.Attribute("image");
				if (imageAttribute != null)
				{
					String image = imageAttribute.Value;
					
					button.Image = image;
				}
			}

			var imageAlignmentAttribute = xElement.Attribute("imageAlignment");
			if (imageAlignmentAttribute != null)
			{
				TMSButton.ButtonImageAlignment imageAlignment = (TMSButton.ButtonImageAlignment)Int32.Parse(imageAlignmentAttribute.Value);
				button.ImageAlignment = imageAlignment;
			}

            var imageDimensionAttribute = xElement.Attribute("imageDimension");
            if (imageDimensionAttribute != null)
            {
                ImageDimension imagedim = (ImageDimension)Int32.Parse(imageDimensionAttribute.Value);
                button.ImageDimension = imagedim;
            }
            
            return button;
		}

		private ControlDescriptor CreateLookup(XElement xElement)
		{
			var id = string.Format("{0}", xElement.Attribute("id").Value);
			//verifico se il lookup è sul conto standard
			IPropertyDescriptor pd = GetEntityAndPropertyInformationFromElement(xElement); 
			TMSLookupDescriptor lookup = null;
			var lookupNameAttribute = (String)xElement.Attribute("lookupName");
			// The first matching entity/property pair picks a specialised lookup. The
			// ClienteFornitoreMG case tests the lookupName attribute instead of the property name,
			// and without a property descriptor the plain TMSLookupDescriptor is always used.
			if(pd != null && "ContoPdcCG".Equals(pd.EntityName) && "Conto".Equals(pd.PropertyName))
			{
				lookup = new TMSDefContoLookupDescriptor(id);
			}
			else
				if(pd != null && "ContoAnaliticoCI".Equals(pd.EntityName) && "Conto".Equals(pd.PropertyName))
					lookup = new TMSContoCoinLookupDescriptor(id);
			else if (pd != null && "ArticoloMG".Equals(pd.EntityName) && "CodiceArticoloMG".Equals(pd.PropertyName))
					lookup = new TMSArticoloLookupDescriptor(id);
			else if (pd != null && "ArticoloMG".Equals(pd.EntityName) && "OpzioneMg5e".Equals(pd.PropertyName))
				lookup = new TMSVarianteLookupDescriptor(id);
			else if (pd != null && "ClienteFornitoreMG".Equals(pd.EntityName) && "ClienteFornitoreMG".Equals(lookupNameAttribute))
				lookup = new TMSCLiForLookupDescriptor(id);
			else
				lookup = new TMSLookupDescriptor(id);

			this.SetCommonProperties(lookup, xElement);

			// The (String) cast yields null when the attribute is absent, so LookupName and
			// ValueExtractor may be null.
			lookup.LookupName = lookupNameAttribute;
            
			String valueExtractor = (String)xElement.Attribute("valueExtractor");
			lookup.ValueExtractor = valueExtractor;

			return lookup;
		}

		private ControlDescriptor CreateTitleBar(XElement xElement)
		{
			var id = string.Format("{0}", xElement.Attribute("id").Value);

			return this.InternalCreateLabel(xElement, new TMSTitleBarDescriptor(id));
		}

		private ControlDescriptor CreateLabel(XElement xElement)
		{
			var id = string.Format("{0}", xElement.Attribute("id").Value);

			return this.InternalCreateLabel(xElement, new TMSLabelDescriptor(id));
		}

		private ControlDescriptor InternalCreateLabel(XElement xElement, ControlDescriptor controlDescriptor)
		{
			// The cast requires every descriptor passed in, the title bar included, to be a
			// TMSLabelDescriptor.
			var title = (TMSLabelDescriptor)controlDescriptor;

			this.SetCommonProperties(title, xElement);
			// The caption comes from the property descriptor's description when one exists.
			// Caption bindings applied later by SetBindingsFromXElement are stored separately in
			// Bindings.
			if (title.PropertyDescriptor != null && title.PropertyDescriptor.Descriptions != null)
				title.Caption = title.PropertyDescriptor.Descriptions.Description;

			var forecolor = xElement.Attribute("forecolor");
			if (forecolor != null)
			{
				title.ForeColor = forecolor.Value;
			}

			var backcolor = xElement.Attribute("backcolor");
			if (backcolor != null)
			{
				title.BackColor = backcolor.Value;
			}

			var alignment = xElement.Attribute("alignment");
			if (alignment != null)
			{
				var alignmentValue = int.Parse(alignment.Value);
				title.Alignment = (TMSLabel.LabelAlignment)alignmentValue;
			}
			
			return title;
		}

		private ControlDescriptor CreateValue(XElement xElement)
		{
			var id = string.Format("{0}", xElement.Attribute("id").Value);

			//verifico se è la proprietà di un conto standard
			IPropertyDescriptor pd = this.GetEntityAndPropertyInformationFromElement(xElement); 
			// Specialised editors are tried in order and the first match wins: chart-of-accounts,
			// analytic account, item code, item variant, state, edit path, DMS publication. Only
			// when none matches is a plain value box configured below.
			if(pd != null && pd.EntityName.Equals("ContoPdcCG") && pd.PropertyName.Equals("Conto"))
			{
				//quindi creo un TMSDefConto
				TMSDefContoDescriptor contoPdc = new TMSDefContoDescriptor(id);
                this.SetCommonProperties(contoPdc, xElement);
                return contoPdc;
			}
			else
				if(pd!=null && pd.EntityName.Equals("ContoAnaliticoCI") && pd.PropertyName.Equals("Conto"))
				{
					//quindi creo un TMSContoCoin
					TMSContoCoinDescriptor contoCoin = new TMSContoCoinDescriptor(id);
					this.SetCommonProperties(contoCoin, xElement);
                    return contoCoin;
				}
			else
					if (pd!=null && pd.EntityName.Equals("ArticoloMG") && pd.PropertyName.Equals("CodiceArticoloMG"))
					{
						//quindi creo un TMSArticolo
						TMSArticoloDescriptor articolo = new TMSArticoloDescriptor(id);
						this.SetCommonProperties(articolo, xElement);
                        return articolo;
					}
			else
				if (pd != null && pd.EntityName.Equals("ArticoloMG") && pd.PropertyName.Equals("OpzioneMg5e"))
				{
					//quindi creo una variante
					TMSVarianteDescriptor variante = new TMSVarianteDescriptor(id);
					this.SetCommonProperties(variante, xElement);
                    return variante;
				}
			else
                if (pd != null && pd.EntityName.Equals(StatoAttualeInfo.EntityRootName) && pd.PropertyName.Equals(StatoAttualeInfo.ActualState))
				{
					//quindi creo uno stato
					TMSStatiDescriptor stato = new TMSStatiDescriptor(id);
					this.SetCommonProperties(stato, xElement);
                    return stato;
				}
			else
				if (pd != null && pd.PropertyDomainInfo.GEType == FormatTypeEnum.EditPath)
				{
					//se è un path lo considero come un TMSEditPath
					TMSEditPathDescriptor editPath = new TMSEditPathDescriptor(id);
					this.SetCommonProperties(editPath, xElement);
                    return editPath;
				}
				else if (pd != null && pd.PropertyDomainInfo.IsPubblicazioneDMS)
				{
					//se è un pubblicato DMS lo considero come un TMSArchelesos
					TMSArchelesosDescriptor editPubblicatoDms = new TMSArchelesosDescriptor(id);
					this.SetCommonProperties(editPubblicatoDms, xElement);
					return editPubblicatoDms;
				}
			else
			{
                var textbox = new TMSValueDescriptor(id);
                this.SetCommonProperties(textbox, xElement);

                // An explicit mask attribute wins. Otherwise the mask is inferred from the
                // property metadata, and with neither the descriptor keeps its default.
                var isMaskedProperyAttribute = (string) xElement.Attribute("mask");
                if (isMaskedProperyAttribute != null)
                {
                    textbox.Mask = isMaskedProperyAttribute;
                }
                else if (textbox.PropertyDescriptor != null)
                {
                    textbox.Mask = InferMaskFromDescriptor(textbox.PropertyDescriptor);
                }

                var maskPlaceHolderProperty = (string) xElement.Attribute("maskplaceholder");
                if (maskPlaceHolderProperty != null)
                {
                    textbox.MaskPlaceHolder = maskPlaceHolderProperty;
                }

                var passwordProperty = xElement.Attribute("isPassword");
                if (passwordProperty != null)
                {
                    bool isPassword;
                    if (!Boolean.TryParse(passwordProperty.Value, out isPassword))
                    {
                        if (Logger.IsWarnEnabled())
                            Logger.Warn("Invalid 'isPassword' attribute value: '{0}'", passwordProperty.Value);
                    }
                    else
                    {
                        textbox.IsPassword = isPassword;
                    }
                }                

                var isMultiline = xElement.Attribute("isMultiline");
                if (isMultiline != null)
                {
                    bool isMultilineValue;
                    if (!Boolean.TryParse(isMultiline.Value, out isMultilineValue))
                    {
                        if (Logger.IsWarnEnabled())
                            Logger.Warn("Invalid 'isMultiline' attribute value: '{0}'", isMultiline.Value);
                    }
                    else
                    {
                        textbox.IsMultiline = isMultilineValue;
                    }
                    // MaxLength is set only when an isMultiline attribute is present, even if its
                    // value is false or invalid. The default is "255", and an inferred string mask
                    // such as "(50)" loses its parentheses to give "50".
                    var maxLength = "255";
                    var maxLengthAttribute = xElement.Attribute("maxlength");
                    if (maxLengthAttribute != null)
                    {
                        maxLength = maxLengthAttribute.Value;
                    }
                    else if (textbox.PropertyDescriptor != null)
                    {
                        maxLength = InferMaskFromDescriptor(textbox.PropertyDescriptor).Replace("(", String.Empty).Replace(")", String.Empty);
                    }
                    textbox.MaxLength = maxLength;
                }
                var isOperationAttr = xElement.Attribute("isOperation");
                if (isOperationAttr != null)
                {
                    bool isOperation;
                    if (!Boolean.TryParse(isOperationAttr.Value, out isOperation))
                    {
                        if (Logger.IsWarnEnabled())
                            Logger.Warn("Invalid 'isOperation' attribute value: '{0}'", isOperationAttr.Value);
                    }
                    else
                    {
                        textbox.IsOperation = isOperation;
                    }

                }

                return textbox;    
			}
		}
		
		private ControlDescriptor CreateComboBox(XElement xElement)
		{
			var combobox = new TMSComboBoxDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

			this.SetCommonProperties(combobox, xElement);
			// The indicator name comes from the property's range name, so combos with no property
			// descriptor have none.
			if (combobox.PropertyDescriptor != null)
				combobox.IndicatorName = combobox.PropertyDescriptor.PropertyDomainInfo.RangeName;

			return combobox;
		}

		private ControlDescriptor CreateGrid(XElement xElement)
		{
			var grid = new TMSGridDescriptor(string.Format("{0}", xElement.Attribute("id").Value));
			this.SetCommonProperties(grid, xElement);

			// editable defaults to false when absent, and Boolean.Parse throws on invalid text. An
			// empty schemaName leaves the grid without an entity descriptor.
			grid.Editable = xElement.Attribute("editable") != null && Boolean.Parse(xElement.Attribute("editable").Value);
			var schemaName = xElement.Attribute("schemaName") != null ? xElement.Attribute("schemaName").Value : "";
			if (!string.IsNullOrEmpty(schemaName))
			{
				var provider = FrameworkServices.DescriptorProvider;
				grid.Descriptor = provider.FindDescriptorsFromEntityName(schemaName);
			}

			var includedColumns = xElement.Attribute("includedColumns");
			// Absent lists stay null, which is distinct from an empty list. See GetColumns for how
			// the semicolon list is split.
			grid.IncludedColumns = includedColumns != null ? this.GetColumns(includedColumns.Value) : null;

			var excludedColumns = xElement.Attribute("excludedColumns");
			grid.ExcludedColumns = excludedColumns != null ? this.GetColumns(excludedColumns.Value) : null;

			if (xElement.Attribute("colsAutoMapping") != null)
			{
				var colAutoMapping = xElement.Attribute("colsAutoMapping").Value;
				TMSGrid.ColsAutoMapping autoMappingValue;
				// Enum.TryParse here is case-sensitive, and an unparsed value only logs a warning,
				// leaving the grid's default mapping.
				if (Enum.TryParse(colAutoMapping, out autoMappingValue))
				{
					grid.ColsAutoMapping = autoMappingValue;
				}
				else
				{
					if (Logger.IsWarnEnabled())
						Logger.Warn("Invalid 'colsAutoMapping' attribute value: '{0}'", colAutoMapping);
				}
			}
			
			return grid;
		}

		private ControlDescriptor CreateList(XElement xElement)
		{
			var list = new TMSListDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

			this.SetCommonProperties(list, xElement);

			return list;
		}

		private ControlDescriptor CreateRadioButton(XElement xElement)
		{
			var radioButton = new TMSRadioButtonDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

			this.SetCommonProperties(radioButton, xElement);
			return radioButton;
		}

		private ControlDescriptor CreateToolbar(XElement xElement)
		{
			// Stiamo impostando il toolbar della form
			var valueParameter = xElement.Attribute("id").Value;
			// The toolbar id must be exactly "toolbar", compared case-sensitively; any other id
			// stops Init.
			if (!valueParameter.Equals("toolbar"))
				throw new ArgumentException("TMSToolbar must be named 'toolbar'!");

			var toolbar = new TMSToolbarDescriptor(valueParameter);

			this.SetCommonProperties(toolbar, xElement);

			if (xElement.Attribute("stampa") != null)
			{
				toolbar.Stampa = Boolean.Parse(xElement.Attribute("stampa").Value);
			}

			if (xElement.Attribute("esporta") != null)
			{
				toolbar.Esporta = Boolean.Parse(xElement.Attribute("esporta").Value);
			}

			if (xElement.Attribute("registra") != null)
			{
				toolbar.Registra = Boolean.Parse(xElement.Attribute("registra").Value);
			}

			if (xElement.Attribute("annulla") != null)
			{
				toolbar.Annulla = Boolean.Parse(xElement.Attribute("annulla").Value);
			}

			if (xElement.Attribute("elimina") != null)
			{
				toolbar.Elimina = Boolean.Parse(xElement.Attribute("elimina").Value);
			}

			if (xElement.Attribute("nuovo") != null)
			{
				toolbar.Nuovo = Boolean.Parse(xElement.Attribute("nuovo").Value);
			}


			// Button children are appended to the descriptor's own AdditionalButtons list.
			this.SetAdditionalbuttons(xElement, toolbar.AdditionalButtons);

			return toolbar;
		}

		private ControlDescriptor CreateToolbarGrid(XElement xElement)
		{
			var toolbarGrid = new TMSToolbarGridDescriptor(xElement.Attribute("id").Value);

			this.SetCommonProperties(toolbarGrid, xElement);

			if (xElement.Attribute("registra") != null)
			{
				toolbarGrid.Registra = Boolean.Parse(xElement.Attribute("registra").Value);
			}

			if (xElement.Attribute("annulla") != null)
			{
				toolbarGrid.Annulla = Boolean.Parse(xElement.Attribute("annulla").Value);
			}

			if (xElement.Attribute("elimina") != null)
			{
				toolbarGrid.Elimina = Boolean.Parse(xElement.Attribute("elimina").Value);
			}

			if (xElement.Attribute("nuovo") != null)
			{
				toolbarGrid.Nuovo = Boolean.Parse(xElement.Attribute("nuovo").Value);
			}

			if (xElement.Attribute("orientation") != null)
			{
				// An empty orientation is ignored by SetToolbarOrientation and leaves the default.
				SetToolbarOrientation(toolbarGrid, xElement.Attribute("orientation").Value);
			}

			if (xElement.Attribute("invert") != null)
			{
				toolbarGrid.Invert = Boolean.Parse(xElement.Attribute("invert").Value);
			}

			this.SetAdditionalbuttons(xElement, toolbarGrid.AdditionalButtons);

			return toolbarGrid;
		}

		private void SetToolbarOrientation(TMSToolbarGridDescriptor toolbar, string orientation)
		{
			if (toolbar == null)
				throw new ArgumentNullException("toolbar");

			if (string.IsNullOrEmpty(orientation))
				return;

			// Vogliamo lo stesso comportamento di un enum: prima maiuscola e restanti minuscole
			// Questo fa si che accettiamo sia left che LEFT che Left ma anche lEft :)
			 var toolbarOrientation = Char.ToUpper(orientation[0]) + orientation.Substring(1);

			// Only the first letter is upper-cased and the rest is kept as written: "left" becomes
			// "Left", and "lEft" becomes "LEft".
			toolbar.Orientation = toolbarOrientation;

		}


		private void SetAdditionalbuttons(XElement xElement, IList<AdditionalButtonDescriptor> additionalButtons)
		{
			if (xElement == null)
				throw new ArgumentNullException("xElement");

			if (additionalButtons == null)
				additionalButtons = new List<AdditionalButtonDescriptor>();
			

			// Each Button child becomes one descriptor. Missing attributes fall back to empty
			// strings and caption 0, and a non-numeric caption code makes long.Parse throw.
			foreach (var settings in xElement.Elements("Button"))
			{
				// Imposto default di AdditionalButtonDescriptor
				string strName = String.Empty;
				string strExecute = String.Empty;
				string strCanExecute = String.Empty;
				string strImage = String.Empty;
				long strCaption =0;

				if (settings.Attribute("name") != null)
				{
					strName = settings.Attribute("name").Value;
				}
					
				if (settings.Attribute("caption") != null)
				{
					strCaption = long.Parse(settings.Attribute("caption").Value);
				}

				if (settings.Attribute("image") != null)
				{
					strImage = settings.Attribute("image").Value;
				}

				if (settings.Attribute("execute") != null)
				{
					strExecute = settings.Attribute("execute").Value;
				}

				if (settings.Attribute("canExecute") != null)
				{
					strCanExecute = settings.Attribute("canExecute").Value;
				}

				var additionalButton = new AdditionalButtonDescriptor(strName, strCaption, strExecute, strCanExecute);
				additionalButton.Image = strImage;

				additionalButtons.Add(additionalButton);

			}
		}

		/// <summary>
		/// Cerca il codice del comando corrispondente alla rispettiva proprietà di una entità del modello.
		/// Se non la trova cerca un valore di default nell'xml:
		/// <Property name="entityValue" entityRootName="LetteraIntentoOC" propertyName="NumDoc"/>
		/// </summary>
		/// <param name="xElement"></param>
		/// <returns></returns>
		private IPropertyDescriptor GetEntityAndPropertyInformationFromElement(XElement xElement)
		{
			if (xElement == null)
				throw new ArgumentException("xElement");

			// The virtual hook is tried first. The XML fallback is used only when the hook returns
			// null, which is always the case in this class.
			IPropertyDescriptor pd = CreatePropertyDescriptor(xElement);
			if (pd != null)
				return pd;
		
			// Matches a Property named entityValue case-insensitively. SingleOrDefault throws if
			// two such Properties exist, and a missing entityRootName or propertyName gives null.
			var defEntityProperty = xElement.Elements("Property")
				.SingleOrDefault(p =>
								 {
									 var attr = p.Attribute("name");
									 return (attr != null) && String.Equals(attr.Value, "entityValue", StringComparison.InvariantCultureIgnoreCase);
								 });
			if (defEntityProperty == null)
				return null;

            var entityRootNameAttribute = defEntityProperty.Attribute("entityRootName");
            var propertyNameAttribute = defEntityProperty.Attribute("propertyName");

            if (entityRootNameAttribute == null || propertyNameAttribute == null)
                return null;
            

			var entityDescriptor = FrameworkServices.DescriptorProvider
				.FindDescriptorsFromRootEntityName(entityRootNameAttribute.Value);

            if (entityDescriptor == null)
                return null;

			// The property name comparison is case-sensitive. An entity without that property
			// returns null, so the caller falls back to its generic control.
			pd = entityDescriptor.Properties
				.SingleOrDefault(p => p.PropertyName.Equals(propertyNameAttribute.Value));
			return pd;
		}

		private ControlDescriptor CreateSideBarMenu(XElement xElement)
		{
			var sideMenu = new TMSSideBarMenuDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

			this.SetCommonProperties(sideMenu, xElement);
			return sideMenu;
		}

		private ControlDescriptor CreateSideBarMenuItem(XElement xElement)
		{
			var sideMenuBarItem = new TMSSideBarMenuItemDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

			this.SetCommonProperties(sideMenuBarItem, xElement);
			this.InitGroupNameId(sideMenuBarItem, xElement);
			return sideMenuBarItem;
		}

		private ControlDescriptor CreateContextMenu(XElement xElement)
		{
			var contextMenu = new TMSContextMenuDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

			this.SetCommonProperties(contextMenu, xElement);
			return contextMenu;
		}

		private ControlDescriptor CreateContextMenuItem(XElement xElement)
		{
			var contextMenuItem = new TMSContextMenuItemDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

			this.SetCommonProperties(contextMenuItem, xElement);
			return contextMenuItem;
		}

		private ControlDescriptor CreateContextMenuSeparator(XElement xElement)
		{
			var contextMenuSeparator = new TMSContextMenuSeparatorDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

			this.SetCommonProperties(contextMenuSeparator, xElement);
			return contextMenuSeparator;
		}

		private ControlDescriptor CreateContextSubMenu(XElement xElement)
		{
			var contextSubMenu = new TMSContextSubMenuDescriptor(string.Format("{0}", xElement.Attribute("id").Value));

			this.SetCommonProperties(contextSubMenu, xElement);
			return contextSubMenu;
		}

		/// <summary>
		/// Loops over all child elements named 'Property' and searches the binding configuration descriptors.
		/// </summary>
		/// <param name="xElement">Represents the control element in the XML</param>
		/// <param name="control">The corresponding control descriptor</param>
		private void SetBindingsFromXElement(XElement xElement, ControlDescriptor control)
		{
			var bindings = new List<BasePropertyBindingConfigDescriptor>();

			const BindingMode defaultBindingMode = BindingMode.TwoWay;

			foreach (var element in xElement.Elements("Property"))
			{
				var valueAttribute = element.Attribute("value").Value;
				// A leading "#" marks a binding path. For example value="#Model.IsEnabled" gives
				// path "Model.IsEnabled" and an empty value, while value="true" gives an empty
				// path and the literal "true".
				bool bHandleAsBindingExpression = valueAttribute.StartsWith("#");

				BindingMode bindingMode;
				var bindingModeAttribute = element.Attribute("bindingMode");
				if (bindingModeAttribute != null)
				{
					// The mode matters only for value, entityvalue and entitysearch. Without the
					// attribute those bindings are TwoWay.
					bindingMode = GetBindingModeFromXML(bindingModeAttribute.Value);
				}
				else
				{
					bindingMode = defaultBindingMode;
				}

				var propertyName = element.Attribute("name").Value;
				
				// a property can't be null name
				if (string.IsNullOrEmpty(propertyName))
					throw new ArgumentNullException("xElement", "binding name not specified");
				// Lower-casing makes the property names case-insensitive, so "Visible" and
				// "visible" reach the same case below.
				propertyName = propertyName.ToLowerInvariant();

				//Fix any spurious. Each hash tag (#) must have a path (f.e. #Path.To....)
				var bindingPath = bHandleAsBindingExpression ? valueAttribute.Substring(1) : String.Empty;
				//Notice the absence of hash tag
				var bindingValue = bHandleAsBindingExpression ? String.Empty : valueAttribute;

				switch (propertyName)
				{
					case "enabled":
						bindings.Add(new EnabledPropertyBindingConfigDescriptor(bindingPath, bindingValue));
						break;
					case "notenabled":
						bindings.Add(new NotEnabledPropertyBindingConfigDescriptor(bindingPath, bindingValue));
						break;
					case "visible":
						bindings.Add(new VisiblePropertyBindingConfigDescriptor(bindingPath, bindingValue));
						break;
					case "notvisible":
						bindings.Add(new NotVisiblePropertyBindingConfigDescriptor(bindingPath, bindingValue));
						break;
					case "readonly":
						bindings.Add(new ReadOnlyPropertyBindingConfigDescriptor(bindingPath, bindingValue));
						break;
					case "caption":
						bindings.Add(new CaptionPropertyBindingConfigDescriptor(bindingPath, bindingValue));

						break;
					case "command":
						// command, rangevalues, data and rowfocused accept only "#" paths. A
						// literal value for them is dropped without a warning.
						if (!bHandleAsBindingExpression)
							break;
						var canExecuteAttribute = element.Attribute("canExecute");
						// The first character of canExecute is dropped, which assumes a "#" prefix
						// like the command path. An empty canExecute throws from Substring.
						var canExecute = canExecuteAttribute != null
						                 	? canExecuteAttribute.Value.Substring(1)
						                 	: String.Empty;

						// in this case we need the property canexecute, in order to know whether
						// the command button has to be enabled or not.

						bindings.Add(new CommandPropertyBindingConfigDescriptor(bindingPath, canExecute));
						break;
					case "selecteditem":
						var handleAsStringAttribute = element.Attribute("handleAsValueType");
						
						var selectedItemBinding = new SelectedItemPropertyBindingConfigDescriptor(bindingPath);
						
						bool handleAsStringValue;
						// handleAsValueType is applied only when it parses as a boolean; otherwise
						// the binding keeps its default.
						if (handleAsStringAttribute != null && Boolean.TryParse(handleAsStringAttribute.Value, out handleAsStringValue))
						{
							selectedItemBinding.HandleAsValueType = handleAsStringValue;
						}
						
						bindings.Add(selectedItemBinding);
						break;
					case "rangevalues":
						if (!bHandleAsBindingExpression)
							break;
						bindings.Add(new RangeValuesPropertyBindingConfigDescriptor(bindingPath));
						break;
					case "activeitem":
						bindings.Add(new ActiveItemPropertyBindingConfigDescriptor(bindingPath, bindingValue));
						break;
					case "data":
						if (!bHandleAsBindingExpression)
							break;
						bindings.Add(new GridDataPropertyBindingConfigDescriptor(bindingPath));
						break;
					case "rowfocused":
						if (!bHandleAsBindingExpression)
							break;
						bindings.Add(new RowEntityFocusedPropertyBindingConfigDescriptor(bindingPath));
						break;
					case "selectedradiobutton":
						bindings.Add(new SelectedItemContainerPropertyBindingConfigDescriptor(bindingPath));
						break;
					case "value":
						var valueProperty = new ValuePropertyBindingConfigDescriptor(bindingPath, bindingValue, bindingMode);
						bindings.Add(valueProperty);
						break;
					case "entityvalue":
						var entityValueProperty = new EntityValuePropertyBindingConfigDescriptor(bindingPath, bindingMode);

						// entityvalue and entitysearch require entityRootName and propertyName on
						// the Property, and conflict with an entityPropertyPath attribute on the
						// control (see ConfigDefaultEntityProperties).
						this.ConfigDefaultEntityProperties(entityValueProperty, control,
							element.Attribute("entityRootName"),
							element.Attribute("propertyName"));

						bindings.Add(entityValueProperty);
						break;
					case "entitysearch":

						var entitySearchProperty = new EntitySearchPropertyBindingConfigDescriptor(bindingPath, bindingMode);

						this.ConfigDefaultEntityProperties(entitySearchProperty, control,
							element.Attribute("entityRootName"),
							element.Attribute("propertyName"));
						bindings.Add(entitySearchProperty);
						
						//Configura Search Comparer
						var searchComparerAttribute = element.Attribute("searchComparer");
						if (searchComparerAttribute != null)
						{
							string strSearchCompare = searchComparerAttribute.Value;
							SearchComparer comparer;
							// The parse is case-insensitive. An unknown comparer throws, and the
							// message lists every allowed name joined with "|".
							if (!Enum.TryParse(strSearchCompare, true, out comparer))
							{
								string strSearchComparerNames = String.Join("|", Enum.GetNames(typeof(SearchComparer)));
								
								var message = string.Format("attribute 'searchComparer' invalid:  alowed values: {0}", strSearchComparerNames);
								
								throw new ArgumentOutOfRangeException("xElement", strSearchCompare, message);
							}

							entitySearchProperty.SearchComparer = comparer;
						}
						else
						{
							// Without a searchComparer attribute, entity searches match with
							// Contains.
							entitySearchProperty.SearchComparer = SearchComparer.Contains;
						}

						//Configura Ordinamento Property
						var descendingType = element.Attribute("descending");

						if (descendingType != null)
						{
							bool descending;
							if (!Boolean.TryParse(descendingType.Value, out descending))
							{
								if(Logger.IsWarnEnabled())
									Logger.Warn("Invalid 'descending' attribute value: '{0}'", descendingType.Value);
							}
							else
							{
								entitySearchProperty.Descending = descending;
							}
						}

						break;
					default:
						// Unknown property names are skipped with a warning so that the rest of
						// the form still loads.
						if (Logger.IsWarnEnabled())
							Logger.Warn("Ignored binding with name '{0}'", propertyName);
						break;
				}
			}

			// This replaces the control's bindings wholesale with the list built above; a control
			// with no Property children ends up with an empty list.
			control.Bindings = bindings;

			this.InitializeInfoLine(xElement, control);
			this.InitializeControlLinks(xElement, control);
		}

		private void InitializeInfoLine(XElement xElement, ControlDescriptor control)
		{
			var infoLineIdAttribute = xElement.Attribute("infoLineId");

			if (infoLineIdAttribute == null)
				return;

			String infoLineText;
			long infoLineId;
			// Same convention as groupNameId: "$" gives the literal text after it with a warning,
			// and otherwise a long code is resolved through the message composer. Non-numeric text
			// throws.
			if (!infoLineIdAttribute.Value.StartsWith("$"))
			{
				if (!long.TryParse(infoLineIdAttribute.Value, out infoLineId))
					throw new ArgumentException(String.Format("expected long type in InfoLine of {0} - {1}", control.GetType(),
					                                          control.Name));

				infoLineText = FrameworkServices.MessageComposer.GetDescriptionFromCode(infoLineId);
			}
			else
			{
				infoLineText = infoLineIdAttribute.Value.Substring(1);

				var message = String.Format("Specified InfoLineId with $ token {0} for {1} - {2}", infoLineIdAttribute.Value, control.GetType(), control.Name);

				if(Logger.IsWarnEnabled())
					Logger.Warn(message);
			}

			control.InfoLine = infoLineText;
		}

		/// <summary>
		/// Inizializza i link tra controlli
		/// </summary>
		/// <param name="xElement"></param>
		/// <param name="control"></param>
		private void InitializeControlLinks(XElement xElement, ControlDescriptor control)
		{
			if (xElement == null)
				throw new ArgumentNullException("xElement");

			var xLinks = xElement.Elements("Link");

			var linksList = xLinks as IList<XElement> ?? xLinks.ToList();
			if (!linksList.Any())
				return;

			foreach (var xLink in linksList)
			{
				// Controllo proprietà controllo link
				var toAttribute = xLink.Attribute("to");
				if (toAttribute == null)
					throw new ArgumentException("Mandatory attribute 'to' missing", "xElement");
				
				string to = toAttribute.Value;

				if (String.IsNullOrEmpty(to))
					throw new ArgumentException("Mandatory attribute 'to' not valid: empty", "xElement");

				var typeAttribute = xLink.Attribute("type");
				if (typeAttribute == null)
					throw new ArgumentException("Mandatory attribute 'type' missing", "xElement");
				
				string type = typeAttribute.Value;

				// The type attribute is split on ";" with empty entries dropped and each part
				// trimmed, so "get; set" becomes ["get","set"] and three or more parts throw.
				IEnumerable<string> linkTypes = type.Split(new[] {';'}, StringSplitOptions.RemoveEmptyEntries)
					.Select(s => s.Trim()).ToList();

				if (linkTypes.Count() > 2)
					throw new ArgumentException(String.Format("Only one linkType (or 'get;set') allowed, but was '{0}'", type),
					                            "xElement");

				// Creazione tipologia link
				LinkType linkType;
				// Checks run in order: get plus set gives TwoWays, then get, set, binding,
				// shortcuts. So "set;get" gives TwoWays, while "get;binding" gives InputOnly.
				if (linkTypes.Contains("get") && linkTypes.Contains("set"))
					linkType = LinkType.TwoWays;
				else if (linkTypes.Contains("get"))
					linkType = LinkType.InputOnly;
				else if (linkTypes.Contains("set"))
					linkType = LinkType.OutputOnly;
				else if (linkTypes.Contains("binding"))  
					linkType = LinkType.Binding;
				else if (linkTypes.Contains("shortcuts")) 
					linkType = LinkType.ToShortcut;
				else
				{
					string message = string.Format("Unsupported linkType '{0}'", type);
					throw new ArgumentOutOfRangeException("xElement", message);
				}

				var link = new Link(to, linkType);

				control.Links.Add(link);
			}
		}

		/// <summary>
		/// Set default values of entityPropertyPath
		/// </summary>
		/// <param name="bindingDescriptor"></param>
		/// <param name="controlDescriptor"></param>
		/// <param name="entityRootNameAttribute"></param>
		/// <param name="propertyNameAttribute"></param>
		protected virtual void ConfigDefaultEntityProperties(BaseEntityPropertyBindingConfigDescriptor bindingDescriptor,
			ControlDescriptor controlDescriptor, XAttribute entityRootNameAttribute, XAttribute propertyNameAttribute)
		{
			// A control that already received entityPropertyPath from SetCommonProperties cannot
			// also use an entity Property binding. Both attributes must be present and non-empty,
			// or this throws.
			if (!String.IsNullOrEmpty(controlDescriptor.EntityPropertyPath))
				throw new Exception("Can't specify entityPropertyPath in XMLFormDescriptor");

			if (entityRootNameAttribute == null)
				throw new ArgumentNullException("entityRootNameAttribute", "attribute 'entityRootName' missing");
			var entityRootName = entityRootNameAttribute.Value;
			if (string.IsNullOrEmpty(entityRootName))
				throw new ArgumentException("attribute 'entityRootName' empty", "entityRootNameAttribute");
			bindingDescriptor.EntityRootName = entityRootName;

			if (propertyNameAttribute == null)
				throw new ArgumentNullException("propertyNameAttribute", "attribute 'propertyName' missing");
			var propertyName = propertyNameAttribute.Value;
			if (string.IsNullOrEmpty(propertyName))
				throw new ArgumentException("attribute 'propertyName' empty", "propertyNameAttribute");
			bindingDescriptor.PropertyName = propertyName;
		}

		private void SetCommonProperties(ControlDescriptor control, XElement xElement)
		{
			// Imposta posizione
			int left = GetDimOrDefault(xElement, "left", 0);
			int top = GetDimOrDefault(xElement, "top", 0);

            // The position defaults to (0,0) when left or top is missing, is "Auto", or is not an
            // integer.
            var position = new Point(left, top);

			// Imposta dimensioni
			int width = GetDimOrDefault(xElement, "width", 100);
			// The size defaults to 100 by 20 under the same rules.
			int height = GetDimOrDefault(xElement, "height", 20);

            var size = new Size(width, height);

            var requiredAttribute = xElement.Attribute("required");
            if (requiredAttribute != null)
            {
                bool required;
                if (!Boolean.TryParse(requiredAttribute.Value, out required))
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("Invalid 'required' attribute value: '{0}'", requiredAttribute.Value);
                }
                else
                {
                    control.Required = required;
                }
            }

            // Every control built through this method gets absolute placement from the four values
            // above.
            control.LayoutInfo = new AbsoluteLayoutInfo(position, size);

		    var entityPropertyPathAttribute = xElement.Attribute("entityPropertyPath");
			if (entityPropertyPathAttribute != null)
			{
				var entityPropertyPath = entityPropertyPathAttribute.Value;
				control.EntityPropertyPath = entityPropertyPath;
			}

			// Calls the virtual hook. In this class the result is null, so code that depends on
			// PropertyDescriptor does nothing unless a subclass overrides it.
			control.PropertyDescriptor = this.CreatePropertyDescriptor(xElement);

			var propertyTypeAttribute = xElement.Attribute("propertyType");
			if (propertyTypeAttribute != null)
			{
				control.PropertyType = propertyTypeAttribute.Value;
			}

			var contextMenu = xElement.Attribute("contextMenu");
			if (contextMenu != null)
			{
				// Only the id is recorded here; the menu is attached after the context-menu pass.
				// The cast throws InvalidCastException if this control type does not support
				// context menus.
				var control1 = (IWithContextMenuDescriptor) control;
				this._controlsWithContextMenu.Add(control1, contextMenu.Value);
			}

			// Se presente tabindex lo imposto.
			var tabIndexAttribute = xElement.Attribute("tabindex");
			if (tabIndexAttribute != null)
			{
				var tabindex = tabIndexAttribute.Value;
				// Int32.Parse throws on non-numeric text, which stops Init.
				control.TabIndex = Int32.Parse(tabindex);
			}
		}

		#region util

		/// <summary>
		/// Returns the default for a null element, a missing attribute, "Auto" in any case, or text
		/// that is not an integer. For example "12px" logs a warning and returns the default.
		/// </summary>
		private static int GetDimOrDefault(XElement root, string attrname, int defval)
		{
			if (root == null)
				return defval;

			var attribute = root.Attribute(attrname);
			if (attribute == null)
				return defval;
			
			var value = attribute.Value;

			// Auto permetterrà di "non" impostare la proprietà
			// cosa utile in alcuni controlli che hanno il default auto: x:Width=""
			if(String.Equals("Auto", value, StringComparison.InvariantCultureIgnoreCase))
                return defval;

			int result;
			// The invariant culture and Integer style accept an optional sign and surrounding
			// white space but no thousands separators.
			if (Int32.TryParse(value, NumberStyles.Integer, CultureInfo.InvariantCulture, out result))
				return result;

			if(Logger.IsWarnEnabled())
				Logger.Warn("Unable to convert 'Dim' value '{0}' to int: return defval '{1}'", value, defval);

			return defval;
		}

		/// <summary>
		/// Gets the binding modus represented based on the XML given. 
		/// </summary>
		/// <param name="value">Has to be either "oneway" or "twoway".</param>
		/// <returns></returns>
		private BindingMode GetBindingModeFromXML(String value)
		{
            Debug.Assert(value != null);

			BindingMode mode = BindingMode.Default;

			// Trimmed and lower-cased, so " OneWay " is accepted. Anything other than oneway or
			// twoway gives BindingMode.Default, and that warning is logged without the level check
			// used elsewhere.
			switch (value.Trim().ToLower())
			{
				case "oneway":
					mode = BindingMode.OneWay;
					break;
				case "twoway":
					mode = BindingMode.TwoWay;
					break;
				default:
					Logger.Warn("GetBindingModeFromXML: BindingMode non riconosciuto: " + value);
					break;
			}
			return mode;
		}

        public override BaseControl CreateControl()
        {
            // Throws unconditionally, so this descriptor cannot be turned into a control through
            // the base-class factory.
            throw new Exception("should never be called");
        }

		private List<String> GetColumns(string columnsList)
		{
			var columns = new List<String>();

			// Split on ";" keeps empty entries: "A;;B" gives ["A","","B"], and a trailing ";" adds
			// an empty name.
			foreach (var column in columnsList.Split(new[] { ';' }))
			{
				columns.Add(column);
			}

			return columns;
		}

        public void ClearContextMenuDictionary()
        {
            // Public, so a caller can also clear both tables; once cleared, a later
            // FinalizeControlsWithContextMenu has nothing to attach.
            this._availableContextMenu.Clear();
            this._controlsWithContextMenu.Clear();
        }

        private string InferMaskFromDescriptor(IPropertyDescriptor descriptor)
        {
            Debug.Assert(descriptor != null, "descriptor != null");

            var domainInfo = descriptor.PropertyDomainInfo;

            // MaxLength acts as the total digit count and Scale as the decimal digits; a missing
            // Scale counts as 0. Separators come from the current UI culture.
            int precision = domainInfo.MaxLength;
            int scale = domainInfo.Scale ?? 0;
            var culture = Thread.CurrentThread.CurrentUICulture;

            var type = domainInfo.SystemTypeName;
            if (type.Contains("System.Decimal"))
            {
                // For example MaxLength 7 and Scale 2 with a "," separator gives "99999,99".
                // Enumerable.Repeat throws if Scale exceeds MaxLength.
                var mask = string.Join(string.Empty, Enumerable.Repeat("9", precision - scale).ToArray());
                var numberFormatInfo = culture.NumberFormat;
                if (scale > 0)
                {
                    mask += numberFormatInfo.NumberDecimalSeparator;
                }
                mask += string.Join(string.Empty, Enumerable.Repeat("9", scale).ToArray());
                return mask;
            }
            if (type.Contains("System.Int32"))
            {
                // Integers get one "9" per allowed digit, so MaxLength 4 gives "9999".
                return string.Join(string.Empty, Enumerable.Repeat("9", precision).ToArray());
            }
            if (type.Contains("System.DateTime"))
            {
                var dateTimeFormatInfo = culture.DateTimeFormat;
                // The date mask is day, month and year digit groups joined by the culture's
                // separator, for example "00/00/0000".
                return string.Format("00{0}00{0}0000", dateTimeFormatInfo.DateSeparator);
            }
            if (type.Contains("System.String"))
            {
                // Strings return "(n)", such as "(50)", rather than a mask; CreateValue strips the
                // parentheses to derive MaxLength. The Contains tests also match nullable type
                // names that include these type names.
                return "(" + precision + ")";
            }

            return string.Empty;
        }
        #endregion

        #endregion

        #region Explicitly implemented interfaces

        ILayoutInfo IFormDescriptor.LayoutInfo
        {
            // Exposes the base layout info, whose size Init(XElement) sets from the root width and
            // height.
            get { return this.LayoutInfo; }
        }

        #endregion
    }
}
