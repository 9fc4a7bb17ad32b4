// The control classes stand under two prefixes in the files (TMS... and BRIRENEX...) for one class.
// Each is declared once; these aliases point the other name at it.

global using BRIRENEXButton = SolraDex.AlyCE.UI.Common.Components.Controls.TMSButton;
global using BRIRENEXCheckBox = SolraDex.AlyCE.UI.Common.Components.Controls.TMSCheckBox;
global using BRIRENEXCheckedList = SolraDex.AlyCE.UI.Common.Components.Controls.TMSCheckedList;
global using BRIRENEXComboBox = SolraDex.AlyCE.UI.Common.Components.Controls.TMSComboBox;
global using BRIRENEXLabel = SolraDex.AlyCE.UI.Common.Components.Controls.TMSLabel;
global using BRIRENEXMessageBox = SolraDex.AlyCE.UI.Common.Components.Controls.TMSMessageBox;
global using BRIRENEXTextValue = SolraDex.AlyCE.UI.Common.Components.Controls.TMSTextValue;
global using TMSGrid = SolraDex.AlyCE.UI.Common.Components.Controls.BRIRENEXGrid;
global using BRIRENEXContextMenu = SolraDex.AlyCE.UI.Common.Components.Controls.Menu.TMSContextMenu;
global using BRIRENEXFrame = SolraDex.AlyCE.UI.Common.Components.Controls.Panels.TMSFrame;
global using BRIRENEXSplitterContainer = SolraDex.AlyCE.UI.Common.Components.Controls.Panels.TMSSplitterContainer;
global using BRIRENEXSideBarSplitterContainer = SolraDex.AlyCE.UI.Common.Components.Controls.Panels.TMSSideBarSplitterContainer;
global using TMSToolbarGrid = SolraDex.AlyCE.UI.Common.Components.Controls.Grid.BRIRENEXToolbarGrid;
global using TMSGridViewVisible = SolraDex.AlyCE.UI.Common.Components.Controls.Grid.BRIRENEXGridViewVisible;
global using BRIRENEXGridPager = SolraDex.AlyCE.UI.Common.Components.Controls.Grid.TMSGridPager;
global using BRIRENEXContainerDescriptor = SolraDex.AlyCE.UI.Common.Descriptors.Panels.TMSContainerDescriptor;
global using BRIRENEXContextMenuDescriptor = SolraDex.AlyCE.UI.Common.Descriptors.Menu.TMSContextMenuDescriptor;
global using BRIRENEXSideBarMenuDescriptor = SolraDex.AlyCE.UI.Common.Descriptors.Menu.TMSSideBarMenuDescriptor;
global using BRIRENEXSideBarMenuItemDescriptor = SolraDex.AlyCE.UI.Common.Descriptors.Menu.TMSSideBarMenuItemDescriptor;
global using BaseBRIRENEXRuntimeValueLookup = SolraDex.AlyCE.UI.Common.Components.Controls.BaseTMSRuntimeValueLookup;
global using BRIRENEXArticolo = SolraDex.AlyCE.UI.Components.TMSArticolo;
global using BRIRENEXDefConto = SolraDex.AlyCE.UI.Components.TMSDefConto;
global using BRIRENEXEditPath = SolraDex.AlyCE.UI.Components.TMSEditPath;
global using BRIRENEXEnhQuery = SolraDex.AlyCE.UI.Components.TMSEnhQuery;
global using BRIRENEXStati = SolraDex.AlyCE.UI.Components.TMSStati;
global using BRIRENEXVariante = SolraDex.AlyCE.UI.Components.TMSVariante;
global using TMSAttributiEstesi = SolraDex.AlyCE.UI.Components.BRIRENEXAttributiEstesi;
global using TMSContoCoin = SolraDex.AlyCE.UI.Components.BRIRENEXContoCoin;
global using TMSContoCoinDescriptor = SolraDex.AlyCE.UI.Components.BRIRENEXContoCoinDescriptor;
global using TMSContoCoinLookup = SolraDex.AlyCE.UI.Components.BRIRENEXContoCoinLookup;
