using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Diagnostics;
using System.Linq;
using System.Windows;
using System.Windows.Media;

using DevExpress.Mvvm;
using DevExpress.Xpf.Core;

using ParametricDataDotNetStandard.Generic;
using ParametricDataDotNetStandard.Model;
using ParametricDataDotNetStandard.Test;

using Viewer.Generic;

namespace Viewer.ViewModel.Main;

#pragma warning disable CA1416
/// <summary>
/// A large (messy?  bad?  eh?) class that interacts with all viewable pieces of the program.  This is the bulk of the internal logic for how the app works (which is also part of the problem, there is a lot going on in here).
/// </summary>
internal partial class MainViewModel : Viewer.Generic.ViewModelBase
{
    #region Global
    #region Fields

    private string? _globalModelPath;

    private readonly string[] _globalStartupArgs;

    private bool _globalDataLoadClearChange;

    private bool _globalClosingAllCharts;

    private string? _globalRibbonSelectedPageName;

    private ExplorerViewModel? _globalExplorerViewModel;

    private QuickAddViewModel? _globalQuickAddViewModel;

    private SeriesColorViewModel? _globalSeriesColorViewModel;

    private ParametricStudyModel? _globalModel;

    private bool _globalDevMode;

    private RelayCommand? _globalToggleDevMode;

    private RelayCommand? _globalUpdateCharts;

    private RelayCommand? _globalSeriesColorChanged;

    private RelayCommand? _globalSave;

    private RelayCommand? _globalSaveAs;

    private RelayCommand? _globalOpen;

    private RelayCommand? _globalGenerateTestData;

    private RelayCommand? _globalDeleteAllCharts;

    private RelayCommand? _globalVariablesPanelClosing;

    private RelayCommand? _globalExplorerPanelClosing;

    private RelayCommand? _globalSelectionPanelClosing;

    private RelayCommand? _globalGenerateRunInformation;

    private RelayCommand? _globalGenerateRawResults;

    private RelayCommand? _globalImportFromClipboard;

    private RelayCommand? _globalActiveDocumentChanged;

    private RelayCommand? _globalDocumentGotFocus;

    private RelayCommand? _globalDocumentClose;

    private RelayCommand? _globalResetAllColors;

    private RelayCommand? _globalHelp;

    #endregion

    #region GlobalProperties

    /// <summary>
    /// A new list is built on each call, so callers can change their copy without affecting other
    /// bindings.
    /// </summary>
    public static List<float> GlobalFontSizes
    {
        get
        {
            List<float> resultants = new()
            {
                8,
                9,
                10,
                11,
                12,
                14,
                16,
                18,
                20,
                22,
                24,
                26,
                28,
                36,
                48,
                72
            };
            return resultants;
        }
    }
    public static List<int> GlobalLineWidths
    {
        get
        {
            List<int> resultants = new()
            {
                1,
                2,
                3,
                4,
                6,
                8,
                10
            };
            return resultants;
        }
    }
    public static List<float> GlobalMarkerSizes
    {
        get
        {
            List<float> resultants = new()
            {
                4,
                6,
                8,
                10,
                12,
                16,
                24
            };
            return resultants;
        }
    }
    /// <summary>
    /// Get access to the document manager.
    /// </summary>
    public IDocumentManagerService? GlobalDocService => ServiceContainer.GetService<IDocumentManagerService>();
    /// <summary>
    /// Get access to the message box manager.
    /// </summary>
    public IMessageBoxService? GlobalMsgService => ServiceContainer.GetService<IMessageBoxService>();
    /// <summary>
    /// Get / Set the currently selected page in the (main) ribbon.
    /// </summary>
    public string? GlobalRibbonSelectedPageName
    {
        get { return _globalRibbonSelectedPageName; }
        set
        {
            _globalRibbonSelectedPageName = value;
            RaisePropertyChanged(nameof(GlobalRibbonSelectedPageName));
        }
    }
    /// <summary>
    /// Get the current list of variable sliders.
    /// </summary>
    public ObservableCollection<TrackbarVariableViewModel>? GlobalTrackbarViewModelCollection { get; set; }
    /// <summary>
    /// Get / Set the current model for the Explorer.
    /// </summary>
    public ExplorerViewModel? GlobalExplorerViewModel
    {
        get { return _globalExplorerViewModel; }
        set
        {
            _globalExplorerViewModel = value;
            RaisePropertyChanged(nameof(GlobalExplorerViewModel));
        }
    }
    /// <summary>
    /// Get / Set the current model for the "Quick Add" panel.
    /// </summary>
    public QuickAddViewModel? GlobalQuickAddViewModel
    {
        get { return _globalQuickAddViewModel; }
        set
        {
            _globalQuickAddViewModel = value;
            RaisePropertyChanged(nameof(GlobalQuickAddViewModel));
        }
    }
    /// <summary>
    /// Get / Set the current model for the Series panel.
    /// </summary>
    public SeriesColorViewModel? GlobalSeriesColorViewModel
    {
        get { return _globalSeriesColorViewModel; }
        set
        {
            _globalSeriesColorViewModel = value;
            RaisePropertyChanged(nameof(GlobalSeriesColorViewModel));
        }
    }
    /// <summary>
    /// Get / Set the model for interacting with this program.
    /// </summary>
    public ParametricStudyModel? GlobalModel
    {
        get { return _globalModel; }
        set
        {
            _globalModel = value;

            // Load comes before changed. GlobalDataLoad rebuilds the trackbars, documents and
            // panel view models. GlobalDataChanged then raises notifications, so bindings that
            // read those members see the rebuilt objects rather than the previous model's.
            GlobalDataLoad();
            GlobalDataChanged();

            RaisePropertyChanged(nameof(GlobalModel));
        }
    }
    /// <summary>
    /// Get whether or not the current model is loaded and valid.
    /// </summary>
    public bool GlobalValidModelLoadedWithData => GlobalModel is not null && GlobalModel.ProcessedData.IndependentMaximums.Count >= 1 && GlobalModel.ProcessedData.DependentMaximums.Count >= 1;
    /// <summary>
    /// Get whether or not the explorer should be loaded.
    /// </summary>
    public bool GlobalExplorerOpen => GlobalValidModelLoadedWithData && GlobalShowExplorerPanel;
    /// <summary>
    /// Get whether or not the currently selected chart has a ViewModel loaded.
    /// </summary>
    public bool GlobalChartBaseViewModelLoaded => GlobalValidModelLoadedWithData && SelectedChartBaseViewModel is not null;
    /// <summary>
    /// Get the current independent variable collection indices from the model.
    /// </summary>
    public List<int> GlobalCurrentIndicies => GlobalModel?.CurrentIndIndices ?? new List<int>();
    /// <summary>
    /// Get / Set whether or not the developer info panel is visible.
    /// </summary>
    public bool GlobalDevMode
    {
        get { return _globalDevMode; }
        set
        {
            // The guard avoids re-raising, and re-setting the panel flag, when the UI writes back
            // an unchanged value.
            if (value != _globalDevMode)
            {
                _globalDevMode = value;
                // Dev mode and the dev panel flag are kept equal each time dev mode changes. The
                // panel can still be closed on its own through GlobalSelectionPanelClosing.
                GlobalShowDevPanel = GlobalDevMode;
                RaisePropertyChanged(nameof(GlobalDevMode));
            }
        }
    }
    /// <summary>
    /// Get the dictionary of indie var names and titles from the current model,
    /// only used in the UI for datasource selection in the 2D charting area.
    /// </summary>
    public Dictionary<int, string> GlobalIndependentCollectionNames
    {
        get
        {
            if (GlobalModel is null)
            {
                return new Dictionary<int, string>();
            }

            Dictionary<int, string> resultants = new();
            for (int i = 0; i < GlobalModel.RawData.IndependentCollectionNames.Count; i++)
            {
                // Collections holding more than one parameter show the collection name before the
                // first parameter name. For example, collection "Geometry" with first parameter
                // "Length" gives "[Geometry] Length". A single-parameter collection shows only
                // "Length".
                string toAdd = GlobalModel.RawData.IndependentData[i].Count > 1 ? $"[{GlobalModel.RawData.IndependentCollectionNames[i]}] " + GlobalModel.RawData.IndependentParameterNames[i][0] : $"{GlobalModel.RawData.IndependentParameterNames[i][0]}";
                resultants.Add(i, toAdd);
            }
            return resultants;
        }
    }
    /// <summary>
    /// Get the dictionary of data names and titles from the current model.
    /// </summary>
    public Dictionary<Tuple<bool, int>, string> GlobalCombinedDataSourceNames
    {
        get
        {
            if (GlobalModel is null)
            {
                return new Dictionary<Tuple<bool, int>, string>();
            }

            // The bool in the key marks the source kind: false for dependent, true for independent
            // collection. The int is the index within that kind, so (false, 0) and (true, 0) are
            // different entries. Dependents are listed before independents.
            Dictionary<Tuple<bool, int>, string> resultants = new();
            for (int i = 0; i < GlobalModel.RawData.DependentParameterNames.Count; i++)
            {
                resultants.Add(new Tuple<bool, int>(false, i), GlobalModel.RawData.DependentParameterNames[i]);
            }
            for (int i = 0; i < GlobalModel.RawData.IndependentCollectionNames.Count; i++)
            {
                resultants.Add(new Tuple<bool, int>(true, i), GlobalModel.RawData.IndependentCollectionNames[i]);
            }
            return resultants;
        }
    }
    /// <summary>
    /// Get the dictionary of dependent data names.
    /// </summary>
    public Dictionary<int, string> GlobalDependentNames
    {
        get
        {
            if (GlobalModel is null)
            {
                return new Dictionary<int, string>();
            }

            Dictionary<int, string> resultants = new();
            for (int i = 0; i < GlobalModel.RawData.DependentParameterNames.Count; i++)
            {
                resultants.Add(i, GlobalModel.RawData.DependentParameterNames[i]);
            }
            return resultants;
        }
    }
    public string GlobalWindowTitle
    {
        get
        {
            if (GlobalModel is null)
            {
                return "Parametric Data Viewer";
            }
            return $"{GlobalModel.StudyInfo.StudyName} - {GlobalModel.StudyInfo.ScenarioName} - {GlobalModel.StudyInfo.StudySource} - Parametric Data Viewer";
        }
    }
    /// <summary>
    /// Get / Set whether or not the color mode is set to dark or light.
    /// </summary>
    public bool GlobalDarkMode
    {
        get
        {
            return GlobalModel is not null && GlobalModel.AppSettings.UseDarkMode;
        }
        set
        {
            // Nothing changes without a model, so the toggle stays off until a study is loaded.
            if (GlobalModel is not null && value != GlobalModel.AppSettings.UseDarkMode)
            {
                GlobalModel.AppSettings.UseDarkMode = value;
                // The theme is applied to the main window, and each open chart gets the flag
                // separately. Charts opened later take it from their own construction.
                ThemeManager.SetTheme(Application.Current.MainWindow, GlobalModel.AppSettings.UseDarkMode ? Theme.Win11Dark : Theme.Win11Light);
                foreach (var cb in GlobalChartBaseViewModelCollection)
                {
                    cb.UseDarkMode = value;
                }
                RaisePropertyChanged(nameof(GlobalDarkMode));
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the current model specifies the independent panel should be shown.
    /// </summary>
    public bool GlobalShowVariablesPanel
    {
        get
        {
            return GlobalModel is not null && GlobalModel.AppSettings.ShowVariablesPanel;
        }
        set
        {
            if (GlobalModel is null)
            {
                return;
            }

            GlobalModel.AppSettings.ShowVariablesPanel = value;

            RaisePropertyChanged(nameof(GlobalShowVariablesPanel));
        }
    }
    /// <summary>
    /// Get / Set whether or not the current model specifies the explorer should be shown.
    /// </summary>
    public bool GlobalShowExplorerPanel
    {
        get
        {
            return GlobalModel is not null && GlobalModel.AppSettings.ShowExplorerPanel;
        }
        set
        {
            if (GlobalModel is null)
            {
                return;
            }

            GlobalModel.AppSettings.ShowExplorerPanel = value;

            RaisePropertyChanged(nameof(GlobalShowExplorerPanel));
            // GlobalExplorerOpen depends on this flag, so it must be raised as well.
            RaisePropertyChanged(nameof(GlobalExplorerOpen));
        }
    }
    /// <summary>
    /// Get / Set whether or not the current model specifies the dev info panel should be shown.
    /// </summary>
    public bool GlobalShowDevPanel
    {
        get
        {
            return GlobalModel is not null && GlobalModel.AppSettings.ShowDevInfo;
        }
        set
        {
            if (GlobalModel is null)
            {
                return;
            }

            GlobalModel.AppSettings.ShowDevInfo = value;

            RaisePropertyChanged(nameof(GlobalShowDevPanel));
        }
    }
    /// <summary>
    /// Get the current model's string for UI rendering pursposes.
    /// </summary>
    public string GlobalDevInfo
    {
        get
        {
            return GlobalModel is not null ? $"{GlobalModel}" : "Model is null";
        }
    }
    /// <summary>
    /// Get whether or not charts exist in memory.
    /// </summary>
    public bool GlobalChartsExist
    {
        get
        {
            return GlobalChartCollection is not null && GlobalChartCollection.Count > 0;
        }
    }
    /// <summary>
    /// Get a copy of the ObservableCollection of current chart collection models.
    /// </summary>
    public ObservableCollection<ChartModel>? GlobalChartCollection
    {
        get
        {
            // A new collection is built on every read, so edits to it do not reach the model. The
            // result is null, not empty, when there is no model or chart data.
            ObservableCollection<ChartModel>? charts = null;
            if (GlobalModel is not null && GlobalModel.ChartData is not null)
            {
                charts = new ObservableCollection<ChartModel>(GlobalModel.ChartData.Values);
            }
            return charts;
        }
    }
    /// <summary>
    /// Get a copy of the collection of chart model view models.
    /// </summary>
    public IEnumerable<ChartBaseViewModel> GlobalChartBaseViewModelCollection
    {
        // This is evaluated lazily on each enumeration. The document list is copied first, so
        // callers may close or create documents while iterating. Documents whose content is not a
        // chart (run information, raw results) are skipped.
        get { foreach (IDocument info in GlobalDocService!.Documents.ToList()) { if (info.Content is ChartBaseViewModel cb) { yield return cb; } } }
    }
    #endregion

    #region Commands

    /// <summary>
    /// Command to toggle the state of the GlobalDev parameter.
    /// </summary>
    public RelayCommand GlobalToggleDevMode
    {
        get
        {
            _globalToggleDevMode ??= new RelayCommand(() => { GlobalDevMode = !GlobalDevMode; });
            return _globalToggleDevMode;
        }
    }
    /// <summary>
    /// Command to update the UI if slider changes.
    /// </summary>
    public RelayCommand GlobalUpdateCharts
    {
        get
        {
            _globalUpdateCharts ??= new RelayCommand(GlobalUpdateChartsExecute);
            return _globalUpdateCharts;
        }
    }
    /// <summary>
    /// When called, updates all slider values (y averages from current x value - excluded as can't change that).
    /// </summary>
    private void GlobalUpdateChartsExecute()
    {
        if (GlobalModel is null || GlobalTrackbarViewModelCollection is null)
        {
            return;
        }
        for (int i = 0; i < GlobalTrackbarViewModelCollection.Count; i++)
        {
            TrackbarVariableViewModel trackvm = GlobalTrackbarViewModelCollection[i];
            if (!trackvm.IsDependent)
            {
                // Trackbars are filled with every independent first and then every dependent (see
                // GlobalDataLoad). Trackbar i is therefore independent variable i for the whole
                // independent prefix, and i lines up with CurrentIndIndices.
                GlobalModel.CurrentIndIndices[i] = trackvm.CurrentIndex;
            }
        }
        // CurrentIndIndices must be fully updated before this point, because the dependent values
        // are read at the new index combination.
        List<float> currentDeps = GlobalModel.GetDependentPoint(GlobalCurrentIndicies);
        int d = 0;
        // d counts only dependent trackbars, so the k-th dependent trackbar takes currentDeps[k].
        // This relies on GetDependentPoint returning dependents in the same order in which the
        // trackbars were added.
        foreach (TrackbarVariableViewModel trackvm in GlobalTrackbarViewModelCollection)
        {
            if (trackvm.IsDependent)
            {
                // Two significant decimals in exponent form, with the sign always shown. For
                // example, 1234.5 becomes "+1.23E+03" and -0.0123 becomes "-1.23E-02".
                trackvm.CurrentValue = currentDeps[d].ToString("+0.00E+00;-0.00E+00");
                d++;
            }
        }

        // Charts are refreshed only after the model indices change, so every chart reads the same
        // index set.
        foreach (var chartmvm in GlobalChartBaseViewModelCollection)
        {
            chartmvm.BaseCoreUpdateAllData(GlobalCurrentIndicies);
        }
    }
    /// <summary>
    /// Command to call when a series color changes - updates any visualizations.
    /// </summary>
    public RelayCommand GlobalSeriesColorChanged
    {
        get
        {
            _globalSeriesColorChanged ??= new RelayCommand(GlobalSeriesColorChangedExecute);
            return _globalSeriesColorChanged;
        }
    }
    /// <summary>
    /// Updates global UIs when series color changes.
    /// </summary>
    public void GlobalSeriesColorChangedExecute()
    {
        if (GlobalModel is null || GlobalTrackbarViewModelCollection is null)
        {
            return;
        }
        // Independent and dependent colors are held in separate model lists, so each needs its own
        // running index. Trackbar order supplies the mapping: independents first, then dependents.
        int iC = 0;
        int dC = 0;
        for (int i = 0; i < GlobalTrackbarViewModelCollection.Count; i++)
        {
            if (GlobalTrackbarViewModelCollection[i].IsDependent)
            {
                GlobalModel.DependentColors[dC] = GlobalTrackbarViewModelCollection[i].CurrentColor.ToDrawingColor();
                dC++;
            }
            else
            {
                GlobalModel.IndependentColors[iC] = GlobalTrackbarViewModelCollection[i].CurrentColor.ToDrawingColor();
                iC++;
            }
        }

        // Model colors are written before the charts are told to refresh. In the other order,
        // charts would redraw with the previous colors.
        foreach (var chartmvm in GlobalChartBaseViewModelCollection)
        {
            chartmvm.BaseCoreUpdateAllColors();
        }

        RaisePropertyChanged(nameof(GlobalTrackbarViewModelCollection));
        RaisePropertyChanged(nameof(SelectedSeriesColorDataSourceImage));
    }
    /// <summary>
    /// Command (save) the current model to disk (UI save command), uses GlobalSaveAsExecute if no path has been set.
    /// </summary>
    public RelayCommand GlobalSave
    {
        get
        {
            _globalSave ??= new RelayCommand(GlobalSaveExecute, () => GlobalValidModelLoadedWithData);
            return _globalSave;
        }
    }
    /// <summary>
    /// When called, if a file save path hasn't been defined, uses GlobalSaveAsExecute, otherwise simply tries to save the current model to that location.
    /// </summary>
    private void GlobalSaveExecute()
    {
        // With no stored path, which is the case after import, generated data or a fresh open,
        // Save falls through to Save As.
        if (string.IsNullOrWhiteSpace(_globalModelPath))
        {
            GlobalSaveAsExecute();
            return;
        }
        // GlobalModel is non-null whenever this runs, because the command's can-execute requires a
        // loaded model.
        FileIO.WriteObjectAsJsonToFilePath(GlobalModel!, _globalModelPath);
    }
    /// <summary>
    /// Command to save the file as a specific location - uses the file dialog and then saves to the chosen path.
    /// </summary>
    public RelayCommand GlobalSaveAs
    {
        get
        {
            _globalSaveAs ??= new RelayCommand(GlobalSaveAsExecute, () => GlobalValidModelLoadedWithData);
            return _globalSaveAs;
        }
    }
    /// <summary>
    /// Uses the file dialog to change the save location of the file for _GlobalModelPath, and then saves the file.
    /// </summary>
    private void GlobalSaveAsExecute()
    {
        Microsoft.Win32.SaveFileDialog saveFileDialog = new()
        {
            Title = "Save As",
            AddExtension = true,
            Filter = "parametric (*.parametric)|*.parametric|All files (*.*)|*.*"
        };
        if (saveFileDialog.ShowDialog() == true)
        {
            FileIO.WriteObjectAsJsonToFilePath(GlobalModel!, saveFileDialog.FileName);
            _globalModelPath = saveFileDialog.FileName;
        }

        // Raised even when the dialog is cancelled, which is harmless because the title then does
        // not change.
        RaisePropertyChanged(nameof(GlobalWindowTitle));
    }
    /// <summary>
    /// Command (open) the model from disk.
    /// </summary>
    public RelayCommand GlobalOpen
    {
        get
        {
            _globalOpen ??= new RelayCommand(GlobalOpenCommandExecute);
            return _globalOpen;
        }
    }
    /// <summary>
    /// Allows for the user to open a model json file, replaces the current model.
    /// </summary>
    private void GlobalOpenCommandExecute()
    {
        Microsoft.Win32.OpenFileDialog openFileDialog = new()
        {
            Filter = $"parametric (*.parametric)|*.parametric|All files (*.*)|*.*"
        };
        if (openFileDialog.ShowDialog() == true)
        {
            // Assigning GlobalModel runs GlobalDataLoad, which calls GlobalDataClear and sets
            // _globalModelPath back to null. The path is therefore stored only after the
            // assignment. In the other order, the next Save would prompt for a location again.
            GlobalModel = FileIO.ReadObjectFromJsonFile<ParametricStudyModel>(openFileDialog.FileName);
            _globalModelPath = openFileDialog.FileName;
            RaisePropertyChanged(nameof(GlobalWindowTitle));
        }
    }
    /// <summary>
    /// Command to generate data and load it.
    /// </summary>
    public RelayCommand GlobalGenerateTestData
    {
        get
        {
            _globalGenerateTestData ??= new RelayCommand(ExampleData.TestGen);
            return _globalGenerateTestData;
        }
    }
    /// <summary>
    /// Command to delete all charts from the current model.
    /// </summary>
    public RelayCommand GlobalDeleteAllCharts
    {
        get
        {
            _globalDeleteAllCharts ??= new RelayCommand(GlobalDeleteAllChartsExecute, () => GlobalModel is not null && GlobalModel.ChartData.Count > 0);
            return _globalDeleteAllCharts;
        }
    }
    /// <summary>
    /// Closes all charts and clears the model's chart data.
    /// </summary>
    private void GlobalDeleteAllChartsExecute()
    {
        // This flag makes GlobalDocumentGotFocusExecute skip redraws. Closing documents one by one
        // moves focus to the remaining ones, and each of those would otherwise redraw a surface
        // that is about to close.
        _globalClosingAllCharts = true;
        // Explorer tree building is suspended so that each closing document does not trigger a
        // rebuild. ResumeBuild runs only after ChartData is cleared, so the tree is built once
        // from the empty state.
        GlobalExplorerViewModel?.SuspendBuild();
        if (GlobalDocService is not null && GlobalDocService.Documents.Any())
        {
            // ToList takes a snapshot because closing a document removes it from Documents during
            // the loop.
            foreach (var document in GlobalDocService.Documents.ToList())
            {
                document.Close(true);
            }
        }
        // Cleared explicitly so nothing still points at a closed chart document.
        GlobalDocService!.ActiveDocument = null;
        // Chart data is cleared after the documents are closed. Any close handling that runs in
        // between still finds its chart in the model.
        GlobalModel?.ChartData.Clear();
        GlobalExplorerViewModel?.ResumeBuild();

        RaisePropertyChanged(nameof(GlobalChartCollection));
        RaisePropertyChanged(nameof(GlobalChartsExist));
        GlobalResetAllColors?.RaiseCanExecuteChanged();

        // Reset at the end so later focus changes redraw normally again.
        _globalClosingAllCharts = false;
    }
    /// <summary>
    /// Command called from the independent variable panel UI if the panel is closed.
    /// </summary>
    public RelayCommand GlobalVariablesPanelClosing
    {
        get
        {
            _globalVariablesPanelClosing ??= new RelayCommand(() => { GlobalShowVariablesPanel = false; });
            return _globalVariablesPanelClosing;
        }
    }
    /// <summary>
    /// Command called from the explorer panel UI if the panel is closed.
    /// </summary>
    public RelayCommand GlobalExplorerPanelClosing
    {
        get
        {
            _globalExplorerPanelClosing ??= new RelayCommand(() => { GlobalShowExplorerPanel = false; });
            return _globalExplorerPanelClosing;
        }
    }
    /// <summary>
    /// Command called from the selection panel UI if the panel is closed.
    /// </summary>
    public RelayCommand GlobalSelectionPanelClosing
    {
        get
        {
            _globalSelectionPanelClosing ??= new RelayCommand(() => { GlobalShowDevPanel = false; });
            return _globalSelectionPanelClosing;
        }
    }
    /// <summary>
    /// Command to create the document panel for run information.
    /// </summary>
    public RelayCommand GlobalGenerateRunInformation
    {
        get
        {
            _globalGenerateRunInformation ??= new RelayCommand(GlobalGenerateRunInformationExecute, () => GlobalValidModelLoadedWithData);
            return _globalGenerateRunInformation;
        }
    }
    /// <summary>
    /// Creates the run information document.
    /// </summary>
    private void GlobalGenerateRunInformationExecute()
    {
        IDocument document = GlobalDocService!.CreateDocument(new RunInformationViewModel(GlobalModel));
        document.Title = "Run Information";
        document.DestroyOnClose = true;
    }
    /// <summary>
    /// Command to create the document panel for raw results.
    /// </summary>
    public RelayCommand GlobalGenerateRawResults
    {
        get
        {
            _globalGenerateRawResults ??= new RelayCommand(GlobalGenerateRawResultsExecute, () => GlobalValidModelLoadedWithData);
            return _globalGenerateRawResults;
        }
    }
    /// <summary>
    /// Creates the raw results document.
    /// </summary>
    private void GlobalGenerateRawResultsExecute()
    {
        IDocument document = GlobalDocService!.CreateDocument(new RawResultsViewModel(GlobalModel));
        document.Title = "Raw Results";
        document.DestroyOnClose = true;
    }
    /// <summary>
    /// Command to generata a new model from clipboard text.
    /// </summary>
    public RelayCommand GlobalImportFromClipboard
    {
        get
        {
            _globalImportFromClipboard ??= new RelayCommand(GlobalImportFromClipboardExecute);
            return _globalImportFromClipboard;
        }
    }
    /// <summary>
    /// Imports a ParametricStudyModel from a clipboard string.
    /// </summary>
    public void GlobalImportFromClipboardExecute()
    {
        List<string> details = new();
        if (!System.Windows.Clipboard.ContainsText())
        {
            details.Add("Clipboard content must be text.");
            GlobalMsgService!.ShowMessage(string.Join('\n', details), "Import Error", MessageButton.OK, MessageIcon.Error);
            return;
        }
        ParametricStudyModel importedModel = ParametricStudyModel.ImportFromString(System.Windows.Clipboard.GetText(), out details);
        // Any message in details aborts the import, and all the messages are shown together one
        // per line.
        if (details.Count > 0)
        {
            GlobalMsgService!.ShowMessage(string.Join('\n', details), "Import Error", MessageButton.OK, MessageIcon.Error);
            return;
        }
        else
        {
            importedModel.ProcessData();
            // The model is processed before assignment, because the setter's reload reads
            // ProcessedData through GlobalValidModelLoadedWithData. No path is stored, so Save
            // asks for one.
            GlobalModel = importedModel;
        }
    }
    /// <summary>
    /// Command to handle active document changes and update the UI accordingly.
    /// </summary>
    public RelayCommand GlobalActiveDocumentChanged
    {
        get
        {
            _globalActiveDocumentChanged ??= new RelayCommand(GlobalActiveDocumentChangedExecute);
            return _globalActiveDocumentChanged;
        }
    }
    /// <summary>
    /// Set the current chart selection based on the active document switching, update UI.
    /// </summary>
    public void GlobalActiveDocumentChangedExecute()
    {
        // Chart documents store their ChartModel as Id (see GlobalDataLoad and GlobalAddNewChart).
        // The cast yields the model for charts; any other active document clears the selection.
        SelectedChart = GlobalDocService!.ActiveDocument is not null && GlobalDocService.ActiveDocument.Content is ChartBaseViewModel ? GlobalDocService.ActiveDocument?.Id as ChartModel : null;
        RaisePropertyChanged(nameof(GlobalChartBaseViewModelLoaded));
    }
    /// <summary>
    /// Command to update the chart after the window has redrawn.
    /// </summary>
    public RelayCommand GlobalDocumentGotFocus
    {
        get
        {
            _globalDocumentGotFocus ??= new RelayCommand(GlobalDocumentGotFocusExecute);
            return _globalDocumentGotFocus;
        }
    }
    /// <summary>
    /// When a document gains focus, force redraw its surface if not in the midst of closing all charts.
    /// </summary>
    public void GlobalDocumentGotFocusExecute()
    {
        // See _globalClosingAllCharts in GlobalDeleteAllChartsExecute.
        if (_globalClosingAllCharts) { return; }
        SelectedChartBaseViewModel?.BaseCoreRedrawSurface();
    }
    /// <summary>
    /// Command to handle document closing events for the document manager.
    /// </summary>
    public RelayCommand GlobalDocumentClose
    {
        get
        {
            _globalDocumentClose ??= new RelayCommand(GlobalDocumentCloseExecute);
            return _globalDocumentClose;
        }
    }
    /// <summary>
    /// Handles assigning new chart selection on close.
    /// </summary>
    public void GlobalDocumentCloseExecute()
    {
        if (GlobalModel is null)
        {
            return;
        }
        // The tree is rebuilt from ChartData on every close. The first remaining chart becomes
        // selected; with no charts left, a fresh QuickAddViewModel is created.
        GlobalExplorerViewModel?.BuildTree();
        if (GlobalModel.ChartData.Count > 0)
        {
            SelectedChart = GlobalModel.ChartData.First().Value;
        }
        else
        {
            GlobalQuickAddViewModel = new QuickAddViewModel(this);
        }
    }
    /// <summary>
    /// Command to reset all colors for all series in all charts.
    /// </summary>
    public RelayCommand GlobalResetAllColors
    {
        get
        {
            _globalResetAllColors ??= new RelayCommand(GlobalResetAllColorsExecute, () => GlobalChartsExist);
            return _globalResetAllColors;
        }
    }
    /// <summary>
    /// Searches for all series and resets all colors to defaults.
    /// </summary>
    public void GlobalResetAllColorsExecute()
    {
        if (GlobalModel is null)
        {
            return;
        }
        foreach (var chart in GlobalModel.ChartData.Values)
        {
            foreach (var series in chart.Series.Values)
            {
                series.ColorSource = SeriesModel.ColorSources.YDataSource;
                // Raised for each series, although one raise after the loop would give the same
                // result.
                RaisePropertyChanged(nameof(SelectedSeriesColorsource));
            }
        }

        // Model color sources are reset before the charts refresh, so the charts redraw from the
        // primary colors.
        foreach (var chartmvm in GlobalChartBaseViewModelCollection)
        {
            chartmvm.BaseCoreUpdateAllColors();
        }
    }
    /// <summary>
    /// Command to open the help link for Parametric Data Viewer.
    /// </summary>
    public RelayCommand GlobalHelp
    {
        get
        {
            _globalHelp ??= new RelayCommand(GlobalHelpExecute);
            return _globalHelp;
        }
    }
    /// <summary>
    /// Opens the top level help link pertaining to the current study source in the browser.
    /// </summary>
    public void GlobalHelpExecute()
    {
        string defaultHelp = @"https://docs.vendor.example/fathom14/Parametric-Study.html";
        string arrowHelp = @"https://docs.vendor.example/arrow11/Parametric-Study.html";
        string impulseHelp = @"https://docs.vendor.example/impulse11/Parametric-Study.html";
        string xstreamHelp = @"https://docs.vendor.example/xstream4/Parametric-Study.html";
        string helpLink;

        // The source name is matched by case-sensitive substring, in this order, and the first
        // match wins. A missing study info or blank source uses the default link.
        if (GlobalModel is not null && GlobalModel.StudyInfo is not null && !string.IsNullOrWhiteSpace(GlobalModel.StudyInfo.StudySource))
        {
            if (GlobalModel.StudyInfo.StudySource.Contains("Arrow"))
            {
                helpLink = arrowHelp;
            }
            else if (GlobalModel.StudyInfo.StudySource.Contains("Impulse"))
            {
                helpLink = impulseHelp;
            }
            else if (GlobalModel.StudyInfo.StudySource.Contains("xStream"))
            {
                helpLink = xstreamHelp;
            }
            else
            {
                helpLink = defaultHelp;
            }
        }
        else
        {
            helpLink = defaultHelp;
        }

        // UseShellExecute is required on .NET to open a URL in the default browser rather than
        // trying to run it as an executable.
        var ps = new ProcessStartInfo(new UriBuilder(helpLink).ToString())
        {
            UseShellExecute = true
        };
        _ = System.Diagnostics.Process.Start(ps);
    }

    #endregion

    #region Constructors
    public MainViewModel()
    {
        _globalDataLoadClearChange = false;
        _globalStartupArgs = Array.Empty<string>();
        _globalDevMode = false;
        // Raising once at construction sets the initial enabled state of the commands and the
        // default window title with no model.
        GlobalDataChanged();

        // The handler is attached after the initial raise, so construction does not refresh dev
        // info.
        PropertyChanged += GlobalPropertyChanged;

    }
    /// <summary>
    /// Creates a new model view model using arguments from the command line or passed in for debugging.
    /// </summary>
    /// <param name="startupArgs"></param>
    public MainViewModel(string[] startupArgs) : this()
    {
        _globalStartupArgs = startupArgs;
        // Only the first argument is used, as the path of a study file. It is loaded through the
        // GlobalModel setter like any other open.
        if (_globalStartupArgs is not null && _globalStartupArgs.Length > 0 && _globalStartupArgs[0] is not null)
        {
            GlobalModel = FileIO.ReadObjectFromJsonFile<ParametricStudyModel>(_globalStartupArgs[0]);
        }
    }

    #endregion

    #region Methods


    /// <summary>
    /// Handles when a view model is modified and updates the developer info model description (if developer info is toggled open).
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    private void GlobalPropertyChanged(object? sender, PropertyChangedEventArgs e)
    {
        // Raising GlobalDevInfo fires PropertyChanged again, so that name is excluded to stop the
        // handler from re-entering itself. Bulk refreshes set _globalDataLoadClearChange, which
        // skips the extra GlobalDevInfo rebuild for each of their many notifications.
        if (GlobalDevMode && e.PropertyName != nameof(GlobalDevInfo) && !_globalDataLoadClearChange)
        {
            RaisePropertyChanged(nameof(GlobalDevInfo));
        }
    }
    /// <summary>
    /// Does what it says on the tin.
    /// </summary>
    private void GlobalDataClear()
    {
        // DestroyOnClose is forced so that closing also disposes documents created without it,
        // such as chart documents restored from a file.
        if (GlobalDocService is not null && GlobalDocService.Documents.Any())
        {
            foreach (var doc in GlobalDocService.Documents.ToList())
            {
                doc.DestroyOnClose = true;
                doc.Close(true);
            }
        }
        // The path is cleared with the old model, so a newly loaded model never saves over the
        // previous file.
        _globalModelPath = null;
        // Fresh collections and panel models drop any bindings to the old study. The panel models
        // get their PropertyChanged subscriptions again in GlobalDataLoad.
        GlobalTrackbarViewModelCollection = new();
        GlobalExplorerViewModel = new ExplorerViewModel(this);
        GlobalQuickAddViewModel = new QuickAddViewModel(this);
        GlobalSeriesColorViewModel = new SeriesColorViewModel(this);
        SelectedChart = null;
        SelectedAxis = null;
        SelectedSeries = null;
    }
    /// <summary>
    /// Handles UI refresh related to a model being loaded.
    /// </summary>
    private void GlobalDataLoad()
    {
        _globalDataLoadClearChange = true;
        if (GlobalModel is null)
        {
            return;
        }
        GlobalDataClear();
        // The panel flags are written back through their setters only to raise change
        // notifications for the new model's stored values.
        GlobalShowVariablesPanel = GlobalModel.AppSettings.ShowVariablesPanel;
        GlobalShowExplorerPanel = GlobalModel.AppSettings.ShowExplorerPanel;
        GlobalShowDevPanel = GlobalModel.AppSettings.ShowDevInfo;
        // Independents are added before dependents. GlobalUpdateChartsExecute and
        // GlobalSeriesColorChangedExecute depend on that order.
        for (int i = 0; i < GlobalModel.RawData.IndependentData.Count; i++)
        {
            TrackbarVariableViewModel tvm = new(this, false, i);
            // Each trackbar change refreshes the dev info panel while dev mode is on.
            tvm.PropertyChanged += GlobalPropertyChanged;
            GlobalTrackbarViewModelCollection!.Add(tvm);
        }
        for (int i = 0; i < GlobalModel.RawData.DependentParameterNames.Count; i++)
        {
            TrackbarVariableViewModel tvm = new(this, true, i);
            tvm.PropertyChanged += GlobalPropertyChanged;
            GlobalTrackbarViewModelCollection!.Add(tvm);
        }
        foreach (var chart in GlobalModel.ChartData.Values)
        {
            // XYZ charts get the 3D view model and every other type gets the 2D one. The view
            // models share the model's CurrentIndIndices list rather than taking a copy.
            IDocument doc = chart.ChartType == ChartModel.ChartTypes.XYZ ? GlobalDocService!.CreateDocument(new Chart3DViewModel(chart, GlobalModel, GlobalModel.CurrentIndIndices)) : GlobalDocService!.CreateDocument(new Chart2DViewModel(chart, GlobalModel, GlobalModel.CurrentIndIndices));
            doc.Title = chart.Title;
            // The ChartModel is the document Id. FindDocumentById and
            // GlobalActiveDocumentChangedExecute rely on it.
            doc.Id = chart;
        }
        if (GlobalExplorerViewModel is not null)
        {
            GlobalExplorerViewModel.PropertyChanged += GlobalPropertyChanged;
        }
        if (GlobalQuickAddViewModel is not null)
        {
            GlobalQuickAddViewModel.PropertyChanged += GlobalPropertyChanged;
        }
        if (GlobalSeriesColorViewModel is not null)
        {
            GlobalSeriesColorViewModel.PropertyChanged += GlobalPropertyChanged;
        }

        // The selection is restored from the keys stored in the model. This must run after the
        // documents above exist, because the SelectedChart setter looks up the active document by
        // the ChartModel used as document Id. A key missing from the dictionaries leaves that
        // selection null.
        SelectedChart = SelectedChartKey is not null && GlobalModel.ChartData.ContainsKey((int)SelectedChartKey) ? GlobalModel.ChartData[(int)SelectedChartKey] : null;
        // SelectedChart is assigned first because its setter overwrites SelectedAxis and
        // SelectedSeries. The stored keys are reapplied afterwards so they win.
        SelectedAxis = SelectedChart is not null && SelectedAxisKey is not null && SelectedChart.Axes.ContainsKey((int)SelectedAxisKey) ? SelectedChart?.Axes[(int)SelectedAxisKey] : null;
        SelectedSeries = SelectedChart is not null && SelectedSeriesKey is not null && SelectedChart.Series.ContainsKey((int)SelectedSeriesKey) ? SelectedChart?.Series[(int)SelectedSeriesKey] : null;

        _globalDataLoadClearChange = false;
    }
    /// <summary>
    /// Handles UI refresh related to a model being changed.
    /// </summary>
    private void GlobalDataChanged()
    {
        _globalDataLoadClearChange = true;

        // The can-execute results of the commands below all depend on this value, so it is raised
        // before they are re-evaluated.
        RaisePropertyChanged(nameof(GlobalValidModelLoadedWithData));

        RaisePropertyChanged(nameof(GlobalExplorerOpen));
        RaisePropertyChanged(nameof(GlobalIndependentCollectionNames));
        RaisePropertyChanged(nameof(GlobalDependentNames));
        RaisePropertyChanged(nameof(GlobalCombinedDataSourceNames));

        GlobalSave?.RaiseCanExecuteChanged();
        GlobalSaveAs?.RaiseCanExecuteChanged();
        GlobalGenerateRunInformation?.RaiseCanExecuteChanged();
        GlobalGenerateRawResults?.RaiseCanExecuteChanged();
        GlobalResetAllColors?.RaiseCanExecuteChanged();

        RaisePropertyChanged(nameof(GlobalWindowTitle));

        RaisePropertyChanged(nameof(GlobalTrackbarViewModelCollection));

        RaisePropertyChanged(nameof(GlobalChartCollection));
        RaisePropertyChanged(nameof(GlobalChartsExist));

        _globalDataLoadClearChange = false;
    }
    /// <summary>
    /// Adds a new chart to model and refreshes UI (specifically explorer and quick add).
    /// </summary>
    /// <param name="chartModel"></param>
    public void GlobalAddNewChart(ChartModel chartModel)
    {
        if (GlobalModel is null)
        {
            return;
        }
        // The document is created before the chart enters the model. A 2D or 3D view model is
        // chosen from the chart type, as in GlobalDataLoad.
        var document = GlobalDocService!.CreateDocument(chartModel.ChartType == ChartModel.ChartTypes.XYZ ? new Chart3DViewModel(chartModel, GlobalModel, GlobalCurrentIndicies) : new Chart2DViewModel(chartModel, GlobalModel, GlobalCurrentIndicies));
        document.Title = chartModel.Title;
        document.Id = chartModel;
        // Set so that closing the document disposes it rather than hiding it.
        document.DestroyOnClose = true;
        GlobalModel.AddChart(chartModel);

        RaisePropertyChanged(nameof(GlobalChartCollection));
        GlobalResetAllColors?.RaiseCanExecuteChanged();
        RaisePropertyChanged(nameof(GlobalChartsExist));

        // The tree is rebuilt after AddChart so the new chart appears in it.
        GlobalExplorerViewModel?.BuildTree();
    }
    #endregion

    #endregion

    #region SelectedAxis

    #region Fields
    private AxisModel? _selectedAxis;

    private RelayCommand? _selectedAxisIncreaseDecimal;

    private RelayCommand? _selectedAxisDecreaseDecimal;

    private RelayCommand? _selectedAxisResetZoomToRange;

    private RelayCommand? _selectedAxisResetMinRange;

    private RelayCommand? _selectedAxisResetMaxRange;

    private RelayCommand? _selectedAxisDelete;

    private RelayCommand? _selectedAxisResetNameToDataSource;

    #endregion

    #region Properties
    /// <summary>
    /// Get / Set the currently selected axis's model key (by setting data model).
    /// </summary>
    public int? SelectedAxisKey
    {
        get
        {
            return GlobalModel?.SelectedAxisKey;
        }
        // The key is written only when a model exists and the value differs, so a null model
        // silently drops the selection key.
        set
        {
            if (GlobalModel is not null && value != GlobalModel.SelectedAxisKey)
            {
                GlobalModel.SelectedAxisKey = value;
                RaisePropertyChanged(nameof(SelectedAxisKey));
            }
        }
    }
    /// <summary>
    /// Get whether or not the grid is currently an X axis.
    /// </summary>
    public bool SelectedAxisIsX => SelectedAxis is null || SelectedAxis.AxisType == AxisModel.AxisTypes.X;
    /// <summary>
    /// Get whether or not the grid is currently an X axis or Y axis (2D Chart).
    /// </summary>
    public bool SelectedAxisIs2D => SelectedAxisDefined && SelectedChartIs2D;
    /// <summary>
    /// Get / Set the currently selected axis model.
    /// </summary>
    public AxisModel? SelectedAxis
    {
        get
        {
            return _selectedAxis;
        }
        set
        {
            if (value != _selectedAxis)
            {
                _selectedAxis = value;
                // The key is stored in the model so the selection is saved with the file and
                // restored by GlobalDataLoad.
                SelectedAxisKey = _selectedAxis?.AxisKey;

                // The explorer is synced only when a chart and axis are both fully defined. A null
                // or partial selection leaves the tree unchanged.
                if (SelectedChartDefined && SelectedAxisDefined)
                {
                    GlobalExplorerViewModel?.ChangeSelection(ExplorerViewModel.TreeViewItem.ItemTypes.Axis, SelectedChart!.ChartKey, SelectedAxis!.AxisKey);
                }
                RaisePropertyChanged(nameof(SelectedAxis));
                SelectedAxisRaiseAllChanged();
            }
        }
    }
    /// <summary>
    /// Get / Set the axis title of the current axis model (by setting data model).
    /// </summary>
    public string? SelectedAxisTitle
    {
        get
        {
            return SelectedAxis?.Title;
        }
        set
        {
            // Every styling setter below has the same guard. It writes only with a defined
            // selection and a changed value, which keeps the UI's echo of the same value from
            // triggering chart updates.
            if (SelectedChartDefined && SelectedAxisDefined && value != SelectedAxis!.Title)
            {
                SelectedAxis.Title = value!;
                RaisePropertyChanged(nameof(SelectedAxisTitle));
                GlobalExplorerViewModel?.RefreshName(ExplorerViewModel.TreeViewItem.ItemTypes.Axis, SelectedChart!.ChartKey, SelectedAxis.AxisKey);
                // The chart axis, explorer node and axis lists are all refreshed, because the axis
                // title appears in each of them.
                SelectedChartBaseViewModel?.UpdateAxisTitle(SelectedAxis!.AxisKey);
                RaisePropertyChanged(nameof(SelectedChartAllAxes));
            }

        }
    }
    /// <summary>
    /// Get / Set the font size of the selected axis model title.
    /// </summary>
    public float SelectedAxisTitleFontSize
    {
        get
        {
            return SelectedAxis is not null ? SelectedAxis.FontSize : 0;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.FontSize)
            {
                SelectedAxis.FontSize = value;
                // Font size is pushed to whichever of the 2D and 3D view models matches the
                // current chart. The other one is null and skipped.
                SelectedChart2DViewModel?.UpdateAxisFontSize(SelectedAxis!.AxisKey);
                SelectedChart3DViewModel?.UpdateAxisFontSize(SelectedAxis!.AxisKey);
                RaisePropertyChanged(nameof(SelectedAxisTitleFontSize));
            }

        }
    }
    /// <summary>
    /// Get / Set whether or not the axis should use log scaling.
    /// </summary>
    public bool SelectedAxisUseLogScale
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.UseLogScale;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.UseLogScale)
            {
                SelectedAxis.UseLogScale = value;
                RaisePropertyChanged(nameof(SelectedAxisUseLogScale));
                SelectedChartBaseViewModel?.UpdateAxisLogBase(SelectedAxis!.AxisKey);
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the axis should be reversed.
    /// </summary>
    public bool SelectedAxisReverseOrder
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.ReverseOrder;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.ReverseOrder)
            {
                SelectedAxis.ReverseOrder = value;
                RaisePropertyChanged(nameof(SelectedAxisReverseOrder));
                SelectedChartBaseViewModel?.UpdateAxisReverseOrder(SelectedAxis!.AxisKey);
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not axis uses far axis position.
    /// </summary>
    public bool SelectedAxisUseFarAxisPosition
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.UseFarAxisPosition;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.UseFarAxisPosition)
            {
                SelectedAxis.UseFarAxisPosition = value;
                RaisePropertyChanged(nameof(SelectedAxisUseFarAxisPosition));
                // Far axis position applies only to 2D charts, so a 3D chart ignores the change
                // apart from storing it.
                SelectedChart2DViewModel?.UpdateAxisAlignment(SelectedAxis!.AxisKey);
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the axis uses scientific notation in axis labels.
    /// </summary>
    public bool SelectedAxisUseScientificNotation
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.UseScientificNotation;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.UseScientificNotation)
            {
                SelectedAxis.UseScientificNotation = value;
                RaisePropertyChanged(nameof(SelectedAxisUseScientificNotation));
                SelectedChartBaseViewModel?.UpdateAxisTickLabelFormatting(SelectedAxis!.AxisKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected axis min range.
    /// </summary>
    public float SelectedAxisRangeMin
    {
        get
        {
            return SelectedAxisDefined ? SelectedAxis!.RangeMin : (float)0;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.RangeMin)
            {
                SelectedAxis.RangeMin = value;
                RaisePropertyChanged(nameof(SelectedAxisRangeMin));
                // Changing either end may make min < max true or false, so the reset-zoom command
                // is re-evaluated.
                SelectedAxisResetZoomToRange?.RaiseCanExecuteChanged();
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected axis max range.
    /// </summary>
    public float SelectedAxisRangeMax
    {
        get
        {
            return SelectedAxisDefined ? SelectedAxis!.RangeMax : (float)0;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.RangeMax)
            {
                SelectedAxis.RangeMax = value;
                RaisePropertyChanged(nameof(SelectedAxisRangeMax));
                SelectedAxisResetZoomToRange?.RaiseCanExecuteChanged();
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not axis grid bands are shown.
    /// </summary>
    public bool SelectedAxisShowGridBands
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.ShowGridBands;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.ShowGridBands)
            {
                SelectedAxis.ShowGridBands = value;
                RaisePropertyChanged(nameof(SelectedAxisShowGridBands));
                SelectedChartBaseViewModel?.UpdateAxisGridBands(SelectedAxis!.AxisKey);
            }
        }
    }


    public bool SelectedAxisMajorGridlineVisible
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.MajorGridlineVisible;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MajorGridlineVisible)
            {
                SelectedAxis.MajorGridlineVisible = value;
                RaisePropertyChanged(nameof(SelectedAxisMajorGridlineVisible));
                SelectedChartBaseViewModel?.UpdateAxisMajorGridlineVisibility(SelectedAxis!.AxisKey);
            }
        }
    }

    public bool SelectedAxisAutomaticGridlineSpacing
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.AutomaticGridlineSpacing;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.AutomaticGridlineSpacing)
            {
                SelectedAxis.AutomaticGridlineSpacing = value;
                RaisePropertyChanged(nameof(SelectedAxisAutomaticGridlineSpacing));
                SelectedChartBaseViewModel?.UpdateAxisAutomaticGridlineSpacing(SelectedAxis!.AxisKey);
            }
        }
    }

    public float SelectedAxisMajorGridlineSpacing
    {
        get
        {
            return SelectedAxisDefined ? SelectedAxis!.MajorGridlineSpacing : 1;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MajorGridlineSpacing)
            {
                SelectedAxis.MajorGridlineSpacing = value;
                RaisePropertyChanged(nameof(SelectedAxisMajorGridlineSpacing));
                SelectedChartBaseViewModel?.UpdateAxisMajorGridlineSpacing(SelectedAxis!.AxisKey);
            }
        }
    }

    public int SelectedAxisMajorGridlineWeight
    {
        get
        {
            return SelectedAxisDefined ? SelectedAxis!.MajorGridlineWeight : 1;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MajorGridlineWeight)
            {
                SelectedAxis.MajorGridlineWeight = value;
                RaisePropertyChanged(nameof(SelectedAxisMajorGridlineWeight));
                SelectedChartBaseViewModel?.UpdateAxisMajorGridlineStyle(SelectedAxis!.AxisKey);
            }
        }
    }

    public bool SelectedAxisMajorGridlineUseDefaultColor
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.MajorGridlineUseDefaultColor;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MajorGridlineUseDefaultColor)
            {
                SelectedAxis.MajorGridlineUseDefaultColor = value;
                RaisePropertyChanged(nameof(SelectedAxisMajorGridlineUseDefaultColor));
                SelectedChartBaseViewModel?.UpdateAxisMajorGridlineStyle(SelectedAxis!.AxisKey);
            }
        }
    }

    public Color SelectedAxisMajorGridlineCustomColor
    {
        get
        {
            // With no axis defined the pickers show black. The model stores System.Drawing colors,
            // so values are converted in both directions.
            return SelectedAxisDefined ? SelectedAxis!.MajorGridlineCustomColor.ToMediaColor() : Colors.Black;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MajorGridlineCustomColor.ToMediaColor())
            {
                SelectedAxis.MajorGridlineCustomColor = value.ToDrawingColor();
                RaisePropertyChanged(nameof(SelectedAxisMajorGridlineCustomColor));
                SelectedChartBaseViewModel?.UpdateAxisMajorGridlineStyle(SelectedAxis!.AxisKey);
            }
        }
    }

    public bool SelectedAxisMinorGridlineVisible
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.MinorGridlineVisible;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MinorGridlineVisible)
            {
                SelectedAxis.MinorGridlineVisible = value;
                RaisePropertyChanged(nameof(SelectedAxisMinorGridlineVisible));
                SelectedChartBaseViewModel?.AxisUpdateMinorGridlineVisiblity(SelectedAxis!.AxisKey);
            }
        }
    }

    public float SelectedAxisMinorGridlineSpacing
    {
        get
        {
            return SelectedAxisDefined ? SelectedAxis!.MinorGridlineSpacing : 1;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MinorGridlineSpacing)
            {
                SelectedAxis.MinorGridlineSpacing = value;
                RaisePropertyChanged(nameof(SelectedAxisMinorGridlineSpacing));
                SelectedChartBaseViewModel?.UpdateAxisMinorGridlineSpacing(SelectedAxis!.AxisKey);
            }
        }
    }

    public int SelectedAxisMinorGridlineWeight
    {
        get
        {
            return SelectedAxisDefined ? SelectedAxis!.MinorGridlineWeight : 1;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MinorGridlineWeight)
            {
                SelectedAxis.MinorGridlineWeight = value;
                RaisePropertyChanged(nameof(SelectedAxisMinorGridlineWeight));
                SelectedChartBaseViewModel?.UpdateAxisMinorGridlineStyle(SelectedAxis!.AxisKey);
            }
        }
    }

    public bool SelectedAxisMinorGridlineUseDefaultColor
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.MinorGridlineUseDefaultColor;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MinorGridlineUseDefaultColor)
            {
                SelectedAxis.MinorGridlineUseDefaultColor = value;
                RaisePropertyChanged(nameof(SelectedAxisMinorGridlineUseDefaultColor));
                SelectedChartBaseViewModel?.UpdateAxisMinorGridlineStyle(SelectedAxis!.AxisKey);
            }
        }
    }

    public Color SelectedAxisMinorGridlineCustomColor
    {
        get
        {
            return SelectedAxisDefined ? SelectedAxis!.MinorGridlineCustomColor.ToMediaColor() : Colors.Black;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.MinorGridlineCustomColor.ToMediaColor())
            {
                SelectedAxis.MinorGridlineCustomColor = value.ToDrawingColor();
                RaisePropertyChanged(nameof(SelectedAxisMinorGridlineCustomColor));
                SelectedChartBaseViewModel?.UpdateAxisMinorGridlineStyle(SelectedAxis!.AxisKey);
            }
        }
    }

    public bool SelectedAxisZeroGridlineVisible
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.ZeroGridlineVisible;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.ZeroGridlineVisible)
            {
                SelectedAxis.ZeroGridlineVisible = value;
                RaisePropertyChanged(nameof(SelectedAxisZeroGridlineVisible));
                // Zero-line settings are applied to 2D charts only.
                SelectedChart2DViewModel?.UpdateAxisZeroLineVisibility(SelectedAxis!.AxisKey);
            }
        }
    }

    public int SelectedAxisZeroGridlineWeight
    {
        get
        {
            return SelectedAxisDefined ? SelectedAxis!.ZeroGridlineWeight : 1;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.ZeroGridlineWeight)
            {
                SelectedAxis.ZeroGridlineWeight = value;
                RaisePropertyChanged(nameof(SelectedAxisZeroGridlineWeight));
                SelectedChart2DViewModel?.UpdateAxisZeroLineStrokeThickness(SelectedAxis!.AxisKey);
            }
        }
    }

    public bool SelectedAxisZeroGridlineUseDefaultColor
    {
        get
        {
            return SelectedAxisDefined && SelectedAxis!.ZeroGridlineUseDefaultColor;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.ZeroGridlineUseDefaultColor)
            {
                SelectedAxis.ZeroGridlineUseDefaultColor = value;
                RaisePropertyChanged(nameof(SelectedAxisZeroGridlineUseDefaultColor));
                SelectedChart2DViewModel?.UpdateAxisZeroLineColor(SelectedAxis!.AxisKey);
            }
        }
    }

    public Color SelectedAxisZeroGridlineCustomColor
    {
        get
        {
            return SelectedAxisDefined ? SelectedAxis!.ZeroGridlineCustomColor.ToMediaColor() : Colors.Black;
        }
        set
        {
            if (SelectedAxisDefined && value != SelectedAxis!.ZeroGridlineCustomColor.ToMediaColor())
            {
                SelectedAxis.ZeroGridlineCustomColor = value.ToDrawingColor();
                RaisePropertyChanged(nameof(SelectedAxisZeroGridlineCustomColor));
                SelectedChart2DViewModel?.UpdateAxisZeroLineColor(SelectedAxis!.AxisKey);
            }
        }
    }

    #endregion

    #region Commands
    /// <summary>
    /// Command to increase the decimal display length of the axis value in chart.
    /// </summary>
    public RelayCommand SelectedAxisIncreaseDecimal
    {
        get
        {
            _selectedAxisIncreaseDecimal ??= new RelayCommand(SelectedAxisIncreaseDecimalExecute, () => SelectedAxisDefined);
            return _selectedAxisIncreaseDecimal;
        }
    }
    /// <summary>
    /// Increase the shown decimal width of the tick mark.
    /// </summary>
    public void SelectedAxisIncreaseDecimalExecute()
    {
        if (SelectedAxis is null)
        {
            return;
        }
        SelectedAxis.NumDecimalDigits++;
        SelectedChartBaseViewModel?.UpdateAxisTickLabelFormatting(SelectedAxis.AxisKey);
        RaisePropertyChanged(nameof(SelectedAxisIncreaseDecimalExecute));
    }
    /// <summary>
    /// Command to decrease the decimal display length of the axis value in chart.
    /// </summary>
    public RelayCommand SelectedAxisDecreaseDecimal
    {
        get
        {
            _selectedAxisDecreaseDecimal ??= new RelayCommand(SelectedAxisDecreaseDecimalExecute, () => SelectedAxisDefined);
            return _selectedAxisDecreaseDecimal;
        }
    }
    /// <summary>
    /// Decrease the shown decimal width of the tick mark.
    /// </summary>
    public void SelectedAxisDecreaseDecimalExecute()
    {
        if (SelectedAxis is null)
        {
            return;
        }
        // The digit count is never decreased below zero. At zero the formatting is still
        // reapplied, but nothing changes.
        if (SelectedAxis.NumDecimalDigits > 0)
        {
            SelectedAxis.NumDecimalDigits--;
        }
        SelectedChartBaseViewModel?.UpdateAxisTickLabelFormatting(SelectedAxis.AxisKey);
        RaisePropertyChanged(nameof(SelectedAxisDecreaseDecimalExecute));
    }
    /// <summary>
    /// Command to reset the axis zoom to the current range (or to the series max/min if range is not set).
    /// </summary>
    public RelayCommand SelectedAxisResetZoomToRange
    {
        get
        {
            // Reset zoom needs a non-empty range. For example, min 5 with max 5 disables it. The
            // min and max setters raise RaiseCanExecuteChanged on this command for that reason.
            _selectedAxisResetZoomToRange ??= new RelayCommand(SelectedAxisResetZoomToRangeExecute, () => SelectedAxisDefined && SelectedAxisRangeMin < SelectedAxisRangeMax);
            return _selectedAxisResetZoomToRange;
        }
    }
    /// <summary>
    /// Handles when the reset zoom to range is called for the axis axes, assigns minimums to the current selected range
    /// or to the series max min if the range is not set.
    /// </summary>
    public void SelectedAxisResetZoomToRangeExecute()
    {
        if (SelectedAxis is null)
        {
            return;
        }
        SelectedChartBaseViewModel?.AxisUpdateVisibleRange(SelectedAxis!.AxisKey);
    }
    /// <summary>
    /// Command to reset the minimum range for a given axis.
    /// </summary>
    public RelayCommand SelectedAxisResetMinRange
    {
        get
        {
            _selectedAxisResetMinRange ??= new RelayCommand(SelectedAxisResetMinRangeExecute);
            return _selectedAxisResetMinRange;
        }
    }
    /// <summary>
    /// Handles when the reset min range button is clicked in the UI, finds the min range from min of all datasourced series from this axis.
    /// </summary>
    public void SelectedAxisResetMinRangeExecute()
    {
        if (SelectedAxis is null || SelectedChart is null || GlobalModel is null)
        {
            return;
        }
        // The flags choose which end to reset. (true, false) updates only the minimum, so a
        // user-set maximum is kept.
        GlobalModel.SetChartAxisVisibleRangeToDataExtents(SelectedChart!, SelectedAxis!.AxisKey, true, false);
        RaisePropertyChanged(nameof(SelectedAxisRangeMin));
    }
    /// <summary>
    /// Command to reset the maximum range for a given axis.
    /// </summary>
    public RelayCommand SelectedAxisResetMaxRange
    {
        get
        {
            _selectedAxisResetMaxRange ??= new RelayCommand(SelectedAxisResetMaxRangeExecute);
            return _selectedAxisResetMaxRange;
        }
    }
    /// <summary>
    /// Handles when the reset max range button is clicked in the UI, finds the max range from max of all datasourced series from this axis.
    /// </summary>
    public void SelectedAxisResetMaxRangeExecute()
    {
        if (SelectedAxis is null || SelectedChart is null || GlobalModel is null)
        {
            return;
        }
        GlobalModel.SetChartAxisVisibleRangeToDataExtents(SelectedChart!, SelectedAxis!.AxisKey, false, true);
        RaisePropertyChanged(nameof(SelectedAxisRangeMax));
    }
    /// <summary>
    /// Command to delete the current axis, switching to first axis (if one exists).
    /// </summary>
    public RelayCommand SelectedAxisDelete
    {
        get
        {
            _selectedAxisDelete ??= new RelayCommand(SelectedAxisDeleteExecute, SelectedAxisDeleteCanExecute);
            return _selectedAxisDelete;
        }
    }
    /// <summary>
    /// Deletes the current axis from the chart.
    /// </summary>
    public void SelectedAxisDeleteExecute()
    {
        if (SelectedChartSeriesCollection is null)
        {
            return;
        }
        ChartModel selCh = GlobalModel!.ChartData![(int)GlobalModel!.SelectedChartKey!];
        int selAxK = (int)GlobalModel.SelectedAxisKey!;
        // The axis is removed from the model first. The 2D chart is then told which axis type was
        // removed so it can drop it from the matching axis collection.
        _ = selCh.Axes!.Remove(selAxK);
        SelectedChart2DViewModel?.UpdateAxisDelete(selAxK, SelectedAxis!.AxisType);
        // SelectedChartSeriesCollection is a fresh copy, so removing entries from selCh.Series
        // inside this loop does not disturb the enumeration.
        foreach (var series in SelectedChartSeriesCollection)
        {
            // Any series drawn against the deleted axis, on either X or Y, is deleted with it. No
            // series is left pointing at a missing axis key.
            if (series.XAxisKey == selAxK || series.YAxisKey == selAxK)
            {
                int serK = series.SeriesKey;
                _ = selCh.Series.Remove(serK);
                SelectedChart2DViewModel?.UpdateSeriesDelete(serK);
            }
        }
        RaisePropertyChanged(nameof(SelectedChartSeriesCollection));
        RaisePropertyChanged(nameof(SelectedChartAllAxes));
        RaisePropertyChanged(nameof(SelectedChartXAxes));
        RaisePropertyChanged(nameof(SelectedChartYAxes));
        GlobalExplorerViewModel?.BuildTree();


        // Selection moves to the first remaining axis so the axis panel never shows the deleted
        // one.
        if (selCh.Axes.Count > 0)
        {
            SelectedAxis = selCh.Axes.First().Value;
        }
        if (SelectedSeries is null || !selCh.Series.ContainsKey(SelectedSeries.SeriesKey))
        {
            SelectedSeries = selCh.Series.First().Value;
        }
    }
    /// <summary>
    /// Whether or not the axis can be deleted.  Where:  it's not an X and there exists more than 1 other X, or
    /// it's a Y and there exists more than 1 other Y.
    /// </summary>
    /// <returns></returns>
    public bool SelectedAxisDeleteCanExecute()
    {
        if (GlobalModel is null)
        {
            return false;
        }
        if (SelectedChartSeriesCollection is null)
        {
            return false;
        }
        // Deletion is allowed only if at least one series does not use this axis, so at least one
        // series survives the cascade in SelectedAxisDeleteExecute.
        bool nonDependentSeriesExist = false;
        int selAxK = (int)GlobalModel.SelectedAxisKey!;
        foreach (var series in SelectedChartSeriesCollection)
        {
            if (series.XAxisKey == selAxK || series.YAxisKey == selAxK)
            {
                continue;
            }
            nonDependentSeriesExist = true;
            break;
        }


        // There must also be another axis of the same type. For example, a chart with one X axis
        // and two Y axes can lose a Y axis but not its X axis. A Z axis can never be deleted here.
        return nonDependentSeriesExist && GlobalValidModelLoadedWithData && SelectedAxisDefined && SelectedChartXAxes is not null && SelectedChartYAxes is not null && ((SelectedAxis!.AxisType == AxisModel.AxisTypes.X && SelectedChartXAxes.Count > 1) || (SelectedAxis.AxisType == AxisModel.AxisTypes.Y && SelectedChartYAxes.Count > 1));
    }
    /// <summary>
    /// Command to reset the name of the selected axis to whatever data sources are assigned to the axis.
    /// </summary>
    public RelayCommand SelectedAxisResetNameToDataSource
    {
        get
        {
            _selectedAxisResetNameToDataSource ??= new RelayCommand(SelectedAxisResetNameToDataSourceExecute, () => SelectedAxisDefined);
            return _selectedAxisResetNameToDataSource;
        }
    }
    /// <summary>
    /// Handles resetting the axis name when the reset name button is clicked, builds a list of series data sources on / off this axis
    /// and lists their assigned data source name and allows the axis name to be reset back to program default defined "Data Source Name"
    /// based on hop strings in situations where multiple series provide that axis data.
    /// </summary>
    public void SelectedAxisResetNameToDataSourceExecute()
    {
        // HashSet removes duplicates. Two series fed from the same source add one name, so the
        // title becomes, for example, "Pressure/Speed", not "Pressure/Pressure/Speed".
        HashSet<string> uniNames = new();
        foreach (var series in SelectedChartSeriesCollection!)
        {
            if (SelectedAxis!.AxisType == AxisModel.AxisTypes.X && series.XAxisKey == SelectedAxis.AxisKey)
            {
                // X and Z titles come from the independent collection names, and Y titles from the
                // dependent names. This matches the sources each axis type can carry.
                _ = uniNames.Add(GlobalIndependentCollectionNames![series.XDataSourceIndex]);
            }
            else if (SelectedAxis!.AxisType == AxisModel.AxisTypes.Y && series.YAxisKey == SelectedAxis.AxisKey)
            {
                _ = uniNames.Add(GlobalDependentNames![series.YDataSourceIndex]);
            }
            else if (SelectedAxis!.AxisType == AxisModel.AxisTypes.Z && series.ZAxisKey == SelectedAxis.AxisKey)
            {
                _ = uniNames.Add(GlobalIndependentCollectionNames![series.ZDataSourceIndex]);
            }
        }
        // Going through SelectedAxisTitle, rather than the model field, also refreshes the
        // explorer name and the chart axis. An axis with no series gets "Empty Axis".
        SelectedAxisTitle = uniNames.Count > 0 ? string.Join("/", uniNames) : "Empty Axis";
    }
    #endregion



    /// <summary>
    /// Raises the INPC for axis to force the UI to refresh.
    /// </summary>
    public void SelectedAxisRaiseAllChanged()
    {
        RaisePropertyChanged(nameof(SelectedAxisIsX));
        RaisePropertyChanged(nameof(SelectedAxisTitle));
        RaisePropertyChanged(nameof(SelectedAxisTitleFontSize));
        RaisePropertyChanged(nameof(SelectedAxisUseLogScale));
        RaisePropertyChanged(nameof(SelectedAxisReverseOrder));
        RaisePropertyChanged(nameof(SelectedAxisUseFarAxisPosition));
        RaisePropertyChanged(nameof(SelectedAxisUseScientificNotation));
        RaisePropertyChanged(nameof(SelectedAxisRangeMin));
        RaisePropertyChanged(nameof(SelectedAxisRangeMax));
        RaisePropertyChanged(nameof(SelectedAxisShowGridBands));
        SelectedAxisDelete?.RaiseCanExecuteChanged();
        RaisePropertyChanged(nameof(SelectedAxisAutomaticGridlineSpacing));
        RaisePropertyChanged(nameof(SelectedAxisMajorGridlineVisible));
        RaisePropertyChanged(nameof(SelectedAxisMajorGridlineSpacing));
        RaisePropertyChanged(nameof(SelectedAxisMajorGridlineWeight));
        RaisePropertyChanged(nameof(SelectedAxisMajorGridlineUseDefaultColor));
        RaisePropertyChanged(nameof(SelectedAxisMajorGridlineCustomColor));
        RaisePropertyChanged(nameof(SelectedAxisMinorGridlineVisible));
        RaisePropertyChanged(nameof(SelectedAxisMinorGridlineSpacing));
        RaisePropertyChanged(nameof(SelectedAxisMinorGridlineWeight));
        RaisePropertyChanged(nameof(SelectedAxisMinorGridlineUseDefaultColor));
        RaisePropertyChanged(nameof(SelectedAxisMinorGridlineCustomColor));
        RaisePropertyChanged(nameof(SelectedAxisZeroGridlineVisible));
        RaisePropertyChanged(nameof(SelectedAxisZeroGridlineWeight));
        RaisePropertyChanged(nameof(SelectedAxisZeroGridlineUseDefaultColor));
        RaisePropertyChanged(nameof(SelectedAxisZeroGridlineCustomColor));
        RaisePropertyChanged(nameof(SelectedAxisDefined));
        RaisePropertyChanged(nameof(SelectedAxisIs2D));
        SelectedAxisResetZoomToRange?.RaiseCanExecuteChanged();
        SelectedAxisIncreaseDecimal?.RaiseCanExecuteChanged();
        SelectedAxisDecreaseDecimal?.RaiseCanExecuteChanged();
        SelectedAxisResetNameToDataSource?.RaiseCanExecuteChanged();
    }

    #endregion

    #region SelectedChart

    #region Fields

    private ChartModel? _selectedChart;

    private RelayCommand? _selectedChartTitleReset;

    private RelayCommand? _selectedChartCopyImageToClipboard;

    private RelayCommand? _selectedChartDelete;

    private RelayCommand? _selectedChartSaveImageToFile;

    private RelayCommand? _selectedChartCopyDataToClipboard;

    private RelayCommand? _selectedChartAddNewEmptyXAxis;

    private RelayCommand? _selectedChartAddNewEmptyYAxis;

    private RelayCommand? _selectedChartResetZoom;

    #endregion



    #region Properties

    /// <summary>
    /// Get / Set the currently selected chart's model key (by setting data model).
    /// </summary>
    public int? SelectedChartKey
    {
        get
        {
            return GlobalModel?.SelectedChartKey;
        }
        set
        {
            if (GlobalModel is not null && value != GlobalModel.SelectedChartKey)
            {
                GlobalModel.SelectedChartKey = value;
                RaisePropertyChanged(nameof(SelectedChartKey));
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not a chart is currently selected.
    /// </summary>
    public bool SelectedChartDefined => GlobalValidModelLoadedWithData && SelectedChart is not null && SelectedChartKey is not null && SelectedChartBaseViewModel is not null;
    /// <summary>
    /// Get / Set the currently selected model.
    /// </summary>
    public ChartModel? SelectedChart
    {
        get { return _selectedChart; }
        set
        {
            if (value != _selectedChart)
            {
                _selectedChart = value;
                if (_selectedChart is null)
                {
                    SelectedAxis = null;
                    SelectedSeries = null;
                    SelectedChartKey = null;
                }
                else
                {
                    // Axes and Series are dictionaries keyed by int. Key 0 is preferred when
                    // present; otherwise the first remaining entry is used, or null if none remain.
                    SelectedAxis = _selectedChart.Axes.ContainsKey(0) ? _selectedChart.Axes[0] : _selectedChart.Axes.Values.FirstOrDefault();
                    SelectedSeries = _selectedChart.Series.ContainsKey(0) ? _selectedChart.Series[0] : _selectedChart.Series.Values.FirstOrDefault();
                }
                // For a null chart this repeats the null assignment made above, which is harmless
                // because the key setter ignores unchanged values.
                SelectedChartKey = _selectedChart?.ChartKey;
                if (SelectedChartDefined)
                {
                    GlobalExplorerViewModel?.ChangeSelection(ExplorerViewModel.TreeViewItem.ItemTypes.Chart, _selectedChart!.ChartKey, 0);
                }
                // The document is looked up by its ChartModel Id. A null chart gives no match,
                // which leaves no active chart document.
                GlobalDocService!.ActiveDocument = GlobalDocService.FindDocumentById(_selectedChart);
                // All charts are cleared first and then only the active one is flagged, so at most
                // one chart shows as selected.
                foreach (ChartBaseViewModel cb in GlobalChartBaseViewModelCollection)
                {
                    cb.ChartIsSelected = false;
                }
                // SelectedChartBaseViewModel reads the active document, so this must come after
                // ActiveDocument is assigned above.
                if (SelectedChartBaseViewModel is not null)
                {
                    SelectedChartBaseViewModel.ChartIsSelected = true;
                }
                RaisePropertyChanged(nameof(SelectedChart));
                // Axis and series views are refreshed here too, because the setter replaced both
                // selections.
                SelectedChartRaiseAllChanged();
                SelectedSeriesRaiseAllChanged();
                SelectedAxisRaiseAllChanged();
            }
        }
    }
    /// <summary>
    /// Get the currently selected chart's view model.
    /// </summary>
    public ChartBaseViewModel? SelectedChartBaseViewModel
    {
        get
        {
            // ActiveDocument or its Content may be unavailable while documents are being created
            // or torn down. Any exception is treated as "no chart selected".
            try
            {
                return GlobalDocService!.ActiveDocument is not null && GlobalDocService.ActiveDocument.Content is not null ? GlobalDocService.ActiveDocument.Content as ChartBaseViewModel : null;
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
    /// <summary>
    /// Get the currently selected chart 2D view model.
    /// </summary>
    public Chart2DViewModel? SelectedChart2DViewModel => !SelectedChartIsXYType && !SelectedChartIsXZType ? null : SelectedChartBaseViewModel as Chart2DViewModel;
    /// <summary>
    /// Get the currently selected chart 3D view model.
    /// </summary>
    public Chart3DViewModel? SelectedChart3DViewModel => !SelectedChartIsXYZType ? null : SelectedChartBaseViewModel as Chart3DViewModel;
    /// <summary>
    /// Get / Set the title of the currently selected chart.
    /// </summary>
    public string? SelectedChartTitle
    {
        get
        {
            return SelectedChart?.Title;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.Title)
            {
                SelectedChart.Title = value!;
                RaisePropertyChanged(nameof(SelectedChartTitle));
                GlobalExplorerViewModel?.RefreshName(ExplorerViewModel.TreeViewItem.ItemTypes.Chart, SelectedChart.ChartKey, 0);
                // The document tab title mirrors the chart title. This assumes the selected chart
                // is the active document, which the SelectedChart setter arranges.
                GlobalDocService!.ActiveDocument!.Title = SelectedChartTitle;
                RaisePropertyChanged(nameof(GlobalChartCollection));
                // Legends or titles that include independent values are rebuilt against the
                // current indices.
                SelectedChartBaseViewModel?.BaseChartUpdateShowIndependentsInTitle(GlobalCurrentIndicies);
            }
        }
    }
    /// <summary>
    /// Get / Set the selected chart title font size.
    /// </summary>
    public float SelectedChartTitleFontSize
    {
        get
        {
            return SelectedChart is null ? 0 : SelectedChart.TitleFontSize;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.TitleFontSize)
            {
                SelectedChart.TitleFontSize = value;
                RaisePropertyChanged(nameof(SelectedChartTitleFontSize));
                // Display setters push the stored value to the chart view model after the model
                // field changes.
                SelectedChartBaseViewModel!.BaseChartTitleFontSize = SelectedChartTitleFontSize;
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the currently selected chart should show the title.
    /// </summary>
    public bool SelectedChartShowTitle
    {
        get
        {
            return SelectedChartDefined && SelectedChart!.ShowTitle;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.ShowTitle)
            {
                SelectedChart.ShowTitle = value;
                RaisePropertyChanged(nameof(SelectedChartShowTitle));
                SelectedChartBaseViewModel!.BaseChartTitleVisible = SelectedChartShowTitle;
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the currently selected chart should show the crosshair.
    /// </summary>
    public bool SelectedChartShowCrosshairs
    {
        get
        {
            return SelectedChartDefined && SelectedChart!.ShowCrosshair;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.ShowCrosshair)
            {
                SelectedChart.ShowCrosshair = value;
                RaisePropertyChanged(nameof(SelectedChartShowCrosshairs));
                SelectedChartBaseViewModel!.BaseChartShowCrosshair = SelectedChartShowCrosshairs;
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the currently selected chart should show the rollover tooltip.
    /// </summary>
    public bool SelectedChartShowRollover
    {
        get
        {
            return SelectedChartDefined && SelectedChart!.ShowRollover;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.ShowRollover)
            {
                SelectedChart.ShowRollover = value;
                RaisePropertyChanged(nameof(SelectedChartShowRollover));
                // Rollover exists only on 2D charts, so on 3D charts the value is only stored.
                if (SelectedChart2DViewModel is not null)
                {
                    SelectedChart2DViewModel.BaseChartShowRollover = SelectedChartShowRollover;
                }
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the currently selected chart should show the legend.
    /// </summary>
    public bool SelectedChartShowLegend
    {
        get
        {
            return SelectedChartDefined && SelectedChart!.LegendData.Show;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.LegendData.Show)
            {
                SelectedChart.LegendData.Show = value;
                RaisePropertyChanged(nameof(SelectedChartShowLegend));
                SelectedChartBaseViewModel!.BaseChartLegendVisible = SelectedChartShowLegend;
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the currently selected chart should show the legend checkboxes.
    /// </summary>
    public bool SelectedChartShowLegendChecks
    {
        get
        {
            return SelectedChartDefined && SelectedChart!.LegendData.ShowChecks;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.LegendData.ShowChecks)
            {
                SelectedChart.LegendData.ShowChecks = value;
                RaisePropertyChanged(nameof(SelectedChartShowLegendChecks));
                SelectedChartBaseViewModel!.BaseChartLegendCheckboxesVisible = SelectedChartShowLegendChecks;
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not legend should show variables.
    /// </summary>
    public bool SelectedChartShowLegendIndependents
    {
        get
        {
            return SelectedChartDefined && SelectedChart!.LegendData.ShowIndependents;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.LegendData.ShowIndependents)
            {
                SelectedChart.LegendData.ShowIndependents = value;
                RaisePropertyChanged(nameof(SelectedChartShowLegendIndependents));
                RaisePropertyChanged(nameof(SelectedChartTitle));
                SelectedChartBaseViewModel?.BaseChartUpdateShowIndependentsInTitle(GlobalCurrentIndicies);
            }
        }
    }
    /// <summary>
    /// Get / Set the legend location based on current model settings for chart.
    /// </summary>
    public LegendModel.Locations SelectedChartLegendLocation
    {
        get
        {
            return SelectedChartDefined ? SelectedChart!.LegendData.Location : LegendModel.Locations.TopLeft;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.LegendData.Location)
            {
                SelectedChart.LegendData.Location = value;
                RaisePropertyChanged(nameof(SelectedChartLegendLocation));
                SelectedChartBaseViewModel?.BaseChartUpdateLegendPositioning();
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the currently selected chart should show the legend inside the chart
    /// in specified location if true, otherwise it should be just outside chart area in specified location
    /// if false.
    /// </summary>
    public bool SelectedChartShowLegendInside
    {
        get
        {
            return SelectedChartDefined && SelectedChart!.LegendData.InsideChart;
        }
        set
        {
            if (SelectedChartDefined && value != SelectedChart!.LegendData.InsideChart)
            {
                SelectedChart.LegendData.InsideChart = value;
                RaisePropertyChanged(nameof(SelectedChartShowLegendInside));
                SelectedChartBaseViewModel?.BaseChartUpdateLegendPositioning();
            }
        }
    }
    /// <summary>
    /// Get whether or not the currently selected chart is 2D.
    /// </summary>
    public bool SelectedChartIs2D => SelectedChartIsXYType || SelectedChartIsXZType;
    /// <summary>
    /// Get whether or not the currently selected chart is XY (not 2D).
    /// </summary>
    public bool SelectedChartIsXYType => SelectedChartDefined && SelectedChart!.ChartType == ChartModel.ChartTypes.XY;
    /// <summary>
    /// Get whether or not the currently selected chart is XZ (not 2D).
    /// </summary>
    public bool SelectedChartIsXZType => SelectedChartDefined && SelectedChart!.ChartType == ChartModel.ChartTypes.XZ;
    /// <summary>
    /// Get whether or not the currently selected chart is XYZ type.
    /// </summary>
    public bool SelectedChartIsXYZType => SelectedChartDefined && SelectedChart!.ChartType == ChartModel.ChartTypes.XYZ;
    /// <summary>
    /// Get whether or not you can add a new axis to the current chart.
    /// </summary>
    public bool SelectedChartAllowsNewAxes => SelectedChartDefined && SelectedChart!.ChartType != ChartModel.ChartTypes.XYZ && !SelectedChartContainsHeatmap;
    /// <summary>
    /// Get whether or not the selected chart contains a heatmap.
    /// </summary>
    public bool SelectedChartContainsHeatmap
    {
        get
        {
            if (SelectedChartSeriesCollection is null)
            {
                return false;
            }
            foreach (var s in SelectedChartSeriesCollection)
            {
                if (s.SeriesType == SeriesModel.SeriesTypes.Heatmap)
                {
                    return true;
                }
            }
            return false;
        }
    }
    /// <summary>
    /// Get the all axes on the current chart.
    /// </summary>
    public ObservableCollection<AxisModel>? SelectedChartAllAxes
    {
        get
        {
            return SelectedChartDefined ? new ObservableCollection<AxisModel>(SelectedChart!.Axes.Values) : null;
        }
    }
    /// <summary>
    /// Get the X axes on the current chart.
    /// </summary>
    public ObservableCollection<AxisModel>? SelectedChartXAxes
    {
        get
        {
            // These are filtered copies, rebuilt on each read. They are null, not empty, when no
            // chart is defined.
            return SelectedChartDefined ? new ObservableCollection<AxisModel>(SelectedChart!.Axes.Values.Where(x => x.AxisType == AxisModel.AxisTypes.X)) : null;
        }
    }
    /// <summary>
    /// Get the Y axes on the current chart.
    /// </summary>
    public ObservableCollection<AxisModel>? SelectedChartYAxes
    {
        get
        {
            return SelectedChartDefined ? new ObservableCollection<AxisModel>(SelectedChart!.Axes.Values.Where(x => x.AxisType == AxisModel.AxisTypes.Y)) : null;
        }
    }
    /// <summary>
    /// Get the Z axes on the current chart.
    /// </summary>
    public ObservableCollection<AxisModel>? SelectedChartZAxes
    {
        get
        {
            return SelectedChartDefined ? new ObservableCollection<AxisModel>(SelectedChart!.Axes.Values.Where(x => x.AxisType == AxisModel.AxisTypes.Z)) : null;
        }
    }
    /// <summary>
    /// Get the series on the current chart.
    /// </summary>
    public ObservableCollection<SeriesModel>? SelectedChartSeriesCollection
    {
        get
        {
            // This is a copy of the series values. Callers may remove series from the model while
            // enumerating it.
            return SelectedChartDefined ? new ObservableCollection<SeriesModel>(SelectedChart!.Series.Values) : null;
        }
    }

    #endregion

    #region Commands

    /// <summary>
    /// Command to reset the title of the currently selected chart to its default.
    /// </summary>
    public RelayCommand SelectedChartTitleReset
    {
        get
        {
            _selectedChartTitleReset ??= new RelayCommand(SelectedChartTitleResetExecute, () => SelectedChartDefined);
            return _selectedChartTitleReset;
        }
    }
    /// <summary>
    /// Resets the title of the currently selected chart to the default chart title.
    /// </summary>
    public void SelectedChartTitleResetExecute()
    {
        // The default title is derived from the model and chart and applied through
        // SelectedChartTitle, so the explorer and document tab update too.
        SelectedChartTitle = ParametricStudyModel.GetDefaultChartTitle(GlobalModel, SelectedChart);
    }
    /// <summary>
    /// Command to copy the image to the clipboard for the current chart.
    /// </summary>
    public RelayCommand SelectedChartCopyImageToClipboard
    {
        get
        {
            _selectedChartCopyImageToClipboard ??= new RelayCommand(SelectedChartCopyImageToClipboardExecute, () => SelectedChartDefined);
            return _selectedChartCopyImageToClipboard;
        }
    }
    /// <summary>
    /// Saves the current chart graphic as an image to the clipboard.
    /// </summary>
    public void SelectedChartCopyImageToClipboardExecute()
    {
        if (SelectedChartBaseViewModel is null)
        {
            return;
        }
        // The chart view model renders its current surface into Image here. Reading Image without
        // this step would give a stale or missing bitmap.
        SelectedChartBaseViewModel.BaseCoreGetImageExecute();
        if (SelectedChartBaseViewModel.Image is not null)
        {
            System.Windows.Clipboard.SetImage(SelectedChartBaseViewModel.Image);
        }
    }
    /// <summary>
    /// Command to delete the current chart.
    /// </summary>
    public RelayCommand SelectedChartDelete
    {
        get
        {
            _selectedChartDelete ??= new RelayCommand(SelectedChartDeleteExecute, () => SelectedChartDefined);
            return _selectedChartDelete;
        }
    }
    /// <summary>
    /// Removes the current selected chart from existence.
    /// </summary>
    public void SelectedChartDeleteExecute()
    {
        ChartModel thisChart = SelectedChart!;
        int key = (int)SelectedChartKey!;
        // The chart is removed from the model before its document is closed. Close handling that
        // reads ChartData, such as picking the first remaining chart, then no longer sees it.
        GlobalModel!.ChartData.Remove(key);
        GlobalDocService!.FindDocumentById(thisChart)!.Close(true);
        RaisePropertyChanged(nameof(GlobalChartCollection));
        RaisePropertyChanged(nameof(GlobalChartsExist));
        GlobalResetAllColors?.RaiseCanExecuteChanged();

        GlobalExplorerViewModel?.BuildTree();
        // After deletion the first remaining chart by dictionary order becomes selected. With none
        // left, the selection stays as the close handling leaves it.
        if (GlobalModel.ChartData.Count > 0)
        {
            SelectedChart = GlobalModel.ChartData.First().Value;
        }

    }
    /// <summary>
    /// Command to save the chart graphic to an image file.
    /// </summary>
    public RelayCommand SelectedChartSaveImageToFile
    {
        get
        {
            _selectedChartSaveImageToFile ??= new RelayCommand(SelectedChartSaveImageToFileExecute, () => SelectedChartDefined);
            return _selectedChartSaveImageToFile;
        }
    }
    /// <summary>
    /// Saves the current chart graphic as an image.
    /// </summary>
    public void SelectedChartSaveImageToFileExecute()
    {
        if (SelectedChartBaseViewModel is null)
        {
            return;
        }
        Microsoft.Win32.SaveFileDialog saveFileDialog = new()
        {
            Title = "Save Chart Image",
            AddExtension = true,
            Filter = "PNG (*.png)|*.png|All files (*.*)|*.*"
        };
        if (saveFileDialog.ShowDialog() == true)
        {
            // The image is rendered only after a file is chosen, so a cancelled dialog costs
            // nothing. FileMode.Create overwrites any existing file at that path.
            SelectedChartBaseViewModel.BaseCoreGetImageExecute();
            using System.IO.FileStream fstream = new(saveFileDialog.FileName, System.IO.FileMode.Create);
            System.Windows.Media.Imaging.PngBitmapEncoder encoder = new();
            encoder.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(SelectedChartBaseViewModel.Image));
            encoder.Save(fstream);
        }
    }
    /// <summary>
    /// Command to copy the chart data to the clipboard.
    /// </summary>
    public RelayCommand SelectedChartCopyDataToClipboard
    {
        get
        {
            _selectedChartCopyDataToClipboard ??= new RelayCommand(SelectedChartCopyDataToClipboardExecute, () => SelectedChartDefined);
            return _selectedChartCopyDataToClipboard;
        }
    }
    /// <summary>
    /// When called, places a copy of the data for the selected chart on the clipboard (if model exists).
    /// </summary>
    public void SelectedChartCopyDataToClipboardExecute()
    {
        if (GlobalModel is null || SelectedChart is null)
        {
            return;
        }
        System.Text.StringBuilder chartDataSb = new();
        chartDataSb.AppendLine($"Chart Title:\t{SelectedChart.Title}");
        chartDataSb.AppendLine($"Study Name:\t{GlobalModel.StudyInfo.StudyName}");
        chartDataSb.AppendLine(string.Empty);
        chartDataSb.AppendLine("Independent Values");
        // One line per independent variable shows the value at its current index. Only the first
        // parameter of each collection is listed, because of [i][0].
        for (int i = 0; i < GlobalCurrentIndicies.Count; i++)
        {
            string varName = GlobalModel.RawData.IndependentParameterNames[i][0];
            float varValue = GlobalModel.RawData.IndependentData[i][0][GlobalCurrentIndicies[i]];
            chartDataSb.AppendLine($"{varName}:\t{varValue}");
        }
        chartDataSb.AppendLine(string.Empty);
        foreach (var series in SelectedChart.Series.Values)
        {
            chartDataSb.AppendLine($"Series Title:\t{series.Title}");
            // Each series writes its own data block at the current indices, followed by a blank
            // separator line.
            chartDataSb.Append(series.GetTextRepresentation(GlobalModel, GlobalCurrentIndicies));
            chartDataSb.AppendLine(string.Empty);
        }

        System.Windows.Clipboard.SetText(chartDataSb.ToString());
    }
    /// <summary>
    /// Command to add a new x axis to the chart.
    /// </summary>
    public RelayCommand SelectedChartAddNewEmptyXAxis
    {
        get
        {
            _selectedChartAddNewEmptyXAxis ??= new RelayCommand(SelectedChartAddNewEmptyXAxisExecute, () => SelectedChartAllowsNewAxes);
            return _selectedChartAddNewEmptyXAxis;
        }
    }
    /// <summary>
    /// When called, adds a new x axis to the chart and switches to it.
    /// </summary>
    public void SelectedChartAddNewEmptyXAxisExecute()
    {
        if (SelectedChart is null || SelectedChart2DViewModel is null)
        {
            return;
        }
        // A null result means no axis was created, and the UI is left unchanged.
        AxisModel? newAxis = SelectedChart2DViewModel.CreateNewEmptyAxis(AxisModel.AxisTypes.X, "Empty X Axis", null);
        if (newAxis is null)
        {
            return;
        }

        RaisePropertyChanged(nameof(SelectedChartAllAxes));
        RaisePropertyChanged(nameof(SelectedChartXAxes));

        GlobalExplorerViewModel?.BuildTree();
        // The tree is rebuilt before the selection changes, so the new axis node exists to be
        // selected.
        GlobalExplorerViewModel?.ChangeSelection(ExplorerViewModel.TreeViewItem.ItemTypes.Axis, SelectedChart.ChartKey, newAxis.AxisKey);
    }
    /// <summary>
    /// Command to add a new y axis to the chart.
    /// </summary>
    public RelayCommand SelectedChartAddNewEmptyYAxis
    {
        get
        {
            _selectedChartAddNewEmptyYAxis ??= new RelayCommand(SelectedChartAddNewEmptyYAxisExecute, () => SelectedChartAllowsNewAxes);
            return _selectedChartAddNewEmptyYAxis;
        }
    }
    /// <summary>
    /// When called, adds a new y axis to the chart and switches to it.
    /// </summary>
    public void SelectedChartAddNewEmptyYAxisExecute()
    {
        if (SelectedChart is null || SelectedChart2DViewModel is null)
        {
            return;
        }

        AxisModel? newAxis = SelectedChart2DViewModel.CreateNewEmptyAxis(AxisModel.AxisTypes.Y, "Empty Y Axis", null);
        if (newAxis is null)
        {
            return;
        }

        RaisePropertyChanged(nameof(SelectedChartAllAxes));
        RaisePropertyChanged(nameof(SelectedChartYAxes));
        GlobalExplorerViewModel?.BuildTree();
        GlobalExplorerViewModel?.ChangeSelection(ExplorerViewModel.TreeViewItem.ItemTypes.Axis, SelectedChart.ChartKey, newAxis.AxisKey);
    }
    /// <summary>
    /// Command to reset the zoom for the currently selected chart.
    /// </summary>
    public RelayCommand SelectedChartResetZoom
    {
        get
        {
            _selectedChartResetZoom ??= new RelayCommand(SelectedChartResetZoomExecute, () => SelectedChartDefined);
            return _selectedChartResetZoom;
        }
    }
    /// <summary>
    /// Resets the current selected zoom to max / min ranges for all axes.
    /// </summary>
    public void SelectedChartResetZoomExecute()
    {
        if (SelectedChartBaseViewModel is null)
        {
            return;
        }

        SelectedChartBaseViewModel?.BaseChartUpdateResetZoom();
    }

    #endregion

    /// <summary>
    /// Raises the INPC for chart to force the UI to refresh.
    /// </summary>
    public void SelectedChartRaiseAllChanged()
    {
        RaisePropertyChanged(nameof(SelectedChartRaiseAllChanged));
        RaisePropertyChanged(nameof(SelectedChartTitle));
        RaisePropertyChanged(nameof(SelectedChartTitleFontSize));
        RaisePropertyChanged(nameof(SelectedChartShowTitle));
        RaisePropertyChanged(nameof(SelectedChartShowLegend));
        RaisePropertyChanged(nameof(SelectedChartShowLegendChecks));
        RaisePropertyChanged(nameof(SelectedChartShowLegendIndependents));
        RaisePropertyChanged(nameof(SelectedChartLegendLocation));
        RaisePropertyChanged(nameof(SelectedChartShowCrosshairs));
        RaisePropertyChanged(nameof(SelectedChartShowRollover));
        RaisePropertyChanged(nameof(SelectedChartAllAxes));
        RaisePropertyChanged(nameof(SelectedChartXAxes));
        RaisePropertyChanged(nameof(SelectedChartYAxes));
        RaisePropertyChanged(nameof(SelectedChartZAxes));
        RaisePropertyChanged(nameof(SelectedChartSeriesCollection));
        RaisePropertyChanged(nameof(SelectedChartIs2D));
        RaisePropertyChanged(nameof(SelectedChartIsXYType));
        RaisePropertyChanged(nameof(SelectedChartIsXZType));
        RaisePropertyChanged(nameof(SelectedChartIsXYZType));
        RaisePropertyChanged(nameof(SelectedChartResetZoom));
        SelectedChartCopyDataToClipboard?.RaiseCanExecuteChanged();
        SelectedChartCopyImageToClipboard?.RaiseCanExecuteChanged();
        SelectedChartSaveImageToFile?.RaiseCanExecuteChanged();
        SelectedChartTitleReset?.RaiseCanExecuteChanged();
        SelectedChartResetZoom?.RaiseCanExecuteChanged();
        SelectedChartDelete?.RaiseCanExecuteChanged();
        // The quick-add panel reads the selected chart, so it is refreshed together with the chart
        // properties.
        RaisePropertyChanged(nameof(GlobalQuickAddViewModel));
        RaisePropertyChanged(nameof(SelectedChartDefined));
        SelectedChartAddNewEmptyXAxis?.RaiseCanExecuteChanged();
        SelectedChartAddNewEmptyYAxis?.RaiseCanExecuteChanged();
        RaisePropertyChanged(nameof(SelectedChartAllowsNewAxes));
    }

    #endregion

    #region SelectedSeries

    #region Fields

    private SeriesModel? _selectedSeries;

    private RelayCommand? _selectedSeriesDelete;

    private RelayCommand? _selectedSeriesMoveToNewXAxis;

    private RelayCommand? _selectedSeriesMoveToNewYAxis;

    private RelayCommand? _selectedSeriesResetNameToDataSource;

    private RelayCommand? _selectedSeriesMinColormapValueReset;

    private RelayCommand? _selectedSeriesMaxColormapValueReset;

    private RelayCommand<SeriesModel.Colormaps>? _selectedSeriesSetColorMap;

    #endregion

    #region Properties

    /// <summary>
    /// Get / Set the currently selected series's model key (by setting data model).
    /// </summary>
    public int? SelectedSeriesKey
    {
        get
        {
            return GlobalModel?.SelectedSeriesKey;
        }
        set
        {
            if (GlobalModel is not null && value != GlobalModel.SelectedSeriesKey)
            {
                GlobalModel.SelectedSeriesKey = value;
                RaisePropertyChanged(nameof(SelectedSeriesKey));
            }
        }
    }

    /// <summary>
    /// Get whether or not the currently selected series type requires z info.
    /// </summary>
    public bool SelectedSeriesRequiresZ => SelectedSeriesDefined && SeriesModel.SeriesTypeInfos![SelectedSeries!.SeriesType].RequiresZDataSource;
    /// <summary>
    /// Get whether or not the currently selected series type allows custom colormap data source.
    /// </summary>
    public bool SelectedSeriesAllowsColormap => SelectedSeriesDefined && (SeriesModel.SeriesTypeInfos![SelectedSeries!.SeriesType].AllowsCustomColormapDataSource || SeriesModel.SeriesTypeInfos![SelectedSeries!.SeriesType].RequiresColormap);
    /// <summary>
    /// Get whether or not the currently selected series type requires colormap data source.
    /// </summary>
    public bool SelectedSeriesRequiresColormap => SelectedSeriesDefined && SeriesModel.SeriesTypeInfos![SelectedSeries!.SeriesType].RequiresColormap;
    /// <summary>
    /// Get whether or not the currently selected series type requires / allows custom colormap and using source is true.
    /// </summary>
    public bool SelectedSeriesColormapInUse => SelectedSeriesAllowsColormap && SelectedSeries!.ColorSource == SeriesModel.ColorSources.Colormap;
    /// <summary>
    /// Get whether or not the currently selected series type requires bubbles.
    /// </summary>
    public bool SelectedSeriesIsBubble => SelectedSeriesDefined && SeriesModel.SeriesTypeInfos![SelectedSeries!.SeriesType].RequiresBubbleSizeDataSource;
    /// <summary>
    /// Get whether or not the currently selected series is bubble chart.
    /// </summary>
    public bool SelectedSeriesIs2DBubble => SelectedSeriesDefined && SelectedSeries!.SeriesType == SeriesModel.SeriesTypes.Bubble;
    /// <summary>
    /// Get whether or not the currently selected series type allows stacking.
    /// </summary>
    public bool SelectedSeriesAllowsStacking => SelectedSeriesDefined && SeriesModel.SeriesTypeInfos![SelectedSeries!.SeriesType].AllowsStacking;
    /// <summary>
    /// Get whether or not the currently selected series type allows line styling.
    /// </summary>
    public bool SelectedSeriesAllowsLineStyling => SelectedSeriesDefined && SelectedSeries!.SeriesType == SeriesModel.SeriesTypes.Line;
    /// <summary>
    /// Get whether or not the currently selected series type allows marker styling.
    /// </summary>
    public bool SelectedSeriesAllowsMarkerStyling => SelectedSeriesDefined && (SelectedSeries!.SeriesType == SeriesModel.SeriesTypes.Line || SelectedSeries!.SeriesType == SeriesModel.SeriesTypes.Scatter3D);
    /// <summary>
    /// Get whether or not the currently selected series type allows marker showing / hiding.
    /// </summary>
    public bool SelectedSeriesAllowsMarkerShowHide => SelectedSeriesDefined && SelectedSeries!.SeriesType == SeriesModel.SeriesTypes.Line;
    /// <summary>
    /// Get whether or not the currently selected series type allows setting a range.
    /// </summary>
    public bool SelectedSeriesAllowsRange => SelectedSeriesDefined && SelectedChartIs2D && GlobalIndependentCollectionNames!.Count > 1;
    /// <summary>
    /// Get whether or not the currently selected series type allows setting a projection.
    /// </summary>
    public bool SelectedSeriesAllowsProjection => SelectedSeriesDefined && GlobalIndependentCollectionNames!.Count > 1;
    /// <summary>
    /// Get / Set the currently selected series model.
    /// </summary>
    public SeriesModel? SelectedSeries
    {
        get
        {
            return _selectedSeries;
        }
        set
        {
            if (value != _selectedSeries)
            {
                _selectedSeries = value;
                SelectedSeriesKey = _selectedSeries?.SeriesKey;
                if (SelectedChartDefined && SelectedSeriesDefined)
                {
                    GlobalExplorerViewModel?.ChangeSelection(ExplorerViewModel.TreeViewItem.ItemTypes.Series, SelectedChart!.ChartKey, SelectedSeries!.SeriesKey);
                }
                RaisePropertyChanged(nameof(SelectedSeries));
                SelectedSeriesRaiseAllChanged();
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's title.
    /// </summary>
    public string? SelectedSeriesTitle
    {
        get
        {
            return SelectedSeries?.Title;
        }
        set
        {
            if (SelectedChartDefined && SelectedSeriesDefined && value != SelectedSeries!.Title)
            {
                SelectedSeries.Title = value!;
                RaisePropertyChanged(nameof(SelectedSeriesTitle));
                GlobalExplorerViewModel?.RefreshName(ExplorerViewModel.TreeViewItem.ItemTypes.Series, SelectedChart!.ChartKey, SelectedSeries!.SeriesKey);
                SelectedChart2DViewModel?.UpdateSeriesName(SelectedSeries!.SeriesKey);
                SelectedChart3DViewModel?.UpdateSeriesName(SelectedSeries!.SeriesKey);
                RaisePropertyChanged(nameof(SelectedChartSeriesCollection));
            }

        }
    }
    /// <summary>
    /// Get / Set the currently selected series's independent data name.
    /// </summary>
    public KeyValuePair<int, string> SelectedSeriesXDataName
    {
        get
        {
            if (SelectedSeries is null)
            {
                return new KeyValuePair<int, string>();
            }

            int toRet = SelectedSeries.XDataSourceIndex;
            // The stored index must exist in the names dictionary. A series keeps its index even
            // if the data shape changes, and a missing key throws here.
            string retName = GlobalIndependentCollectionNames![toRet];
            return new KeyValuePair<int, string>(toRet, retName);
        }
        set
        {
            if (SelectedSeriesDefined && value.Key != SelectedSeries!.XDataSourceIndex)
            {
                SelectedSeries.XDataSourceIndex = value.Key;
                SelectedChartBaseViewModel?.BaseCoreUpdateAllData(GlobalCurrentIndicies);
                RaisePropertyChanged(nameof(SelectedSeriesXDataName));
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's dependent data name.
    /// </summary>
    public KeyValuePair<int, string> SelectedSeriesYDataName
    {
        get
        {
            if (SelectedSeries is null)
            {
                return new KeyValuePair<int, string>();
            }

            int toRet = SelectedSeries.YDataSourceIndex;
            string retName = GlobalDependentNames![toRet];
            return new KeyValuePair<int, string>(toRet, retName);
        }
        set
        {
            if (SelectedSeriesDefined && value.Key != SelectedSeries!.YDataSourceIndex)
            {
                SelectedSeries.YDataSourceIndex = value.Key;
                SelectedChartBaseViewModel?.BaseCoreUpdateAllData(GlobalCurrentIndicies);
                RaisePropertyChanged(nameof(SelectedSeriesYDataName));
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's z data name.
    /// </summary>
    public KeyValuePair<int, string> SelectedSeriesZDataName
    {
        get
        {
            if (SelectedSeries is null)
            {
                return new KeyValuePair<int, string>();
            }

            int toRet = SelectedSeries.ZDataSourceIndex;
            string retName = GlobalIndependentCollectionNames![toRet];
            return new KeyValuePair<int, string>(toRet, retName);
        }
        set
        {
            if (SelectedSeriesDefined && value.Key != SelectedSeries!.ZDataSourceIndex)
            {
                SelectedSeries.ZDataSourceIndex = value.Key;
                SelectedChartBaseViewModel?.BaseCoreUpdateAllData(GlobalCurrentIndicies);
                RaisePropertyChanged(nameof(SelectedSeriesZDataName));
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's independent axis.
    /// </summary>
    public AxisModel? SelectedSeriesXDataAxis
    {
        get
        {
            return SelectedChart is not null && SelectedSeries is not null ? SelectedChart.Axes[SelectedSeries.XAxisKey] : null;
        }
        set
        {
            if (SelectedChart is null || SelectedSeries is null || value is null)
            {
                return;
            }

            if (value.AxisKey != SelectedSeries!.XAxisKey)
            {
                SelectedSeries.XAxisKey = value.AxisKey;
                SelectedChart2DViewModel?.UpdateSeriesPrimaryAxis(SelectedSeries!.SeriesKey);
                SelectedChartBaseViewModel?.BaseCoreUpdateAllData(GlobalCurrentIndicies);
                RaisePropertyChanged(nameof(SelectedSeriesXDataAxis));
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's dependent axis.
    /// </summary>
    public AxisModel? SelectedSeriesYDataAxis
    {
        get
        {
            return SelectedChart is not null && SelectedSeries is not null ? SelectedChart.Axes[SelectedSeries.YAxisKey] : null;
        }
        set
        {
            if (SelectedChart is null || SelectedSeries is null || value is null)
            {
                return;
            }

            if (value.AxisKey != SelectedSeries!.YAxisKey)
            {
                SelectedSeries.YAxisKey = value.AxisKey;
                SelectedChart2DViewModel?.UpdateSeriesPrimaryAxis(SelectedSeries!.SeriesKey);
                SelectedChartBaseViewModel?.BaseCoreUpdateAllData(GlobalCurrentIndicies);
                RaisePropertyChanged(nameof(SelectedSeriesYDataAxis));
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's z axis.
    /// </summary>
    public AxisModel? SelectedSeriesZDataAxis
    {
        get
        {
            return SelectedChart is not null && SelectedSeries is not null ? SelectedChart.Axes[SelectedSeries.ZAxisKey] : null;
        }
        set
        {
            if (SelectedChart is null || SelectedSeries is null || value is null)
            {
                return;
            }

            if (value.AxisKey != SelectedSeries!.ZAxisKey)
            {
                SelectedSeries.ZAxisKey = value.AxisKey;
                SelectedChart2DViewModel?.UpdateSeriesPrimaryAxis(SelectedSeries!.SeriesKey);
                SelectedChartBaseViewModel?.BaseCoreUpdateAllData(GlobalCurrentIndicies);
                // The axis title may be derived from assigned sources, so it is raised alongside
                // the axis change.
                RaisePropertyChanged(nameof(SelectedAxisTitle));
                RaisePropertyChanged(nameof(SelectedSeriesZDataAxis));
            }
        }
    }
    /// <summary>
    /// Get / Set the color source for the currently selected series.
    /// </summary>
    public SeriesModel.ColorSources SelectedSeriesColorsource
    {
        get
        {
            if (!SelectedSeriesDefined)
            {
                return SeriesModel.ColorSources.YDataSource;
            }
            // Series types that require a colormap always report the colormap source, whatever
            // ColorSource is stored.
            return SeriesModel.SeriesTypeInfos![SelectedSeries!.SeriesType].RequiresColormap ? SeriesModel.ColorSources.Colormap : SelectedSeries.ColorSource;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.ColorSource)
            {
                SelectedSeries.ColorSource = value;
                // One color source change touches the chart color, the 2D palette, the 3D point
                // data and the colormap legends.
                SelectedChartBaseViewModel?.SeriesUpdatePrimaryColor(SelectedSeries!.SeriesKey);
                SelectedChart2DViewModel?.UpdateSeriesPrimaryPaletteProvider(SelectedSeries!.SeriesKey);
                SelectedChart3DViewModel?.BaseSeriesUpdatePrimaryData(SelectedSeries!.SeriesKey);
                RaisePropertyChanged(nameof(SelectedSeriesColorsource));
                RaisePropertyChanged(nameof(SelectedSeriesColormapInUse));
                SelectedChartBaseViewModel?.UpdateColormapLegends();
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series color.
    /// </summary>
    public System.Drawing.Color SelectedSeriesColor
    {
        get
        {
            // With no series, this returns the default System.Drawing color, which is empty.
            return (SelectedSeries is not null ? SelectedSeries.ColorCustom : default)!;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.ColorCustom)
            {
                SelectedSeries.ColorCustom = value;
                RaisePropertyChanged(nameof(SelectedSeriesColor));
                // The swatch image is built from SelectedSeriesColor, so it must be raised after
                // the color changes.
                RaisePropertyChanged(nameof(SelectedSeriesColorImage));
                SelectedChartBaseViewModel?.SeriesUpdatePrimaryColor(SelectedSeries!.SeriesKey);
                SelectedChart3DViewModel?.BaseSeriesUpdatePrimaryData(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get the current series color image.
    /// </summary>
    public DevExpress.Utils.Svg.SvgImage? SelectedSeriesColorImage
    {
        get
        {
            // A new SVG is built on every read, with the placeholder style recolored by
            // SelectedSeriesUpdateColorImageSvg.
            return SvgImageHelper.CreateImage(LoadResource.GetResourceUri(@"\Resources\Icons\PageColor.svg")).Clone(SelectedSeriesUpdateColorImageSvg);
        }
    }
    /// <summary>
    /// Get the data source series color image for the current chart.
    /// </summary>
    public DevExpress.Utils.Svg.SvgImage? SelectedSeriesColorDataSourceImage
    {
        get
        {
            return SvgImageHelper.CreateImage(LoadResource.GetResourceUri(@"\Resources\Icons\ColorSourceData.svg")).Clone(SelectedSeriesUpdateColorDataSourceImageSvg);
        }
    }
    /// <summary>
    /// Get / Set the currently selected series color map minimum value.
    /// </summary>
    public float SelectedSeriesMinColormapValue
    {
        get
        {
            return SelectedSeriesDefined ? SelectedSeries!.ColormapMinValue : 0;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.ColormapMinValue)
            {
                SelectedSeries.ColormapMinValue = value;
                RaisePropertyChanged(nameof(SelectedSeriesMinColormapValue));
                SelectedChart2DViewModel?.UpdateSeriesPrimaryPaletteProvider(SelectedSeries!.SeriesKey);
                SelectedChartBaseViewModel?.UpdateColormapLegends();
                SelectedChart3DViewModel?.BaseSeriesUpdatePrimaryData(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series color map max value.
    /// </summary>
    public float SelectedSeriesMaxColormapValue
    {
        get
        {
            return SelectedSeriesDefined ? SelectedSeries!.ColormapMaxValue : 0;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.ColormapMaxValue)
            {
                SelectedSeries.ColormapMaxValue = value;
                RaisePropertyChanged(nameof(SelectedSeriesMaxColormapValue));
                SelectedChart2DViewModel?.UpdateSeriesPrimaryPaletteProvider(SelectedSeries!.SeriesKey);
                SelectedChartBaseViewModel?.UpdateColormapLegends();
                SelectedChart3DViewModel?.BaseSeriesUpdatePrimaryData(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not legend should show colormap.
    /// </summary>
    public bool SelectedSeriesShowColormapLegend
    {
        get
        {
            // This always reads true. The setter only triggers a legend refresh and stores
            // nothing.
            return true;
        }
        set
        {
            if (SelectedSeriesDefined)
            {
                RaisePropertyChanged(nameof(SelectedSeriesShowColormapLegend));
                SelectedChartBaseViewModel?.UpdateColormapLegends();
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series color map data source name.
    /// </summary>
    public KeyValuePair<Tuple<bool, int>, string> SelectedSeriesColormapDataSourceName
    {
        get
        {
            if (SelectedSeries is null)
            {
                return new KeyValuePair<Tuple<bool, int>, string>();
            }

            int toRet = SelectedSeries.ColormapDataSourceIndex;
            bool isIndep = SelectedSeries.ColormapSourceIsIndependent;
            string retName;
            // The flag decides which names dictionary the index refers to, so the same index can
            // name different sources.
            if (isIndep)
            {
                retName = GlobalIndependentCollectionNames![toRet];
            }
            else
            {
                retName = GlobalDependentNames![toRet];
            }
            return new KeyValuePair<Tuple<bool, int>, string>(new Tuple<bool, int>(isIndep, toRet), retName);
        }
        set
        {
            // The tuple pairs the independent flag with the index in the same form as the keys of
            // GlobalCombinedDataSourceNames.
            if (SelectedSeriesDefined && value.Key != new Tuple<bool, int>(SelectedSeries!.ColormapSourceIsIndependent, SelectedSeries.ColormapDataSourceIndex))
            {
                // The index and the independent flag are both written before the resets below,
                // which read them to choose between the independent and dependent extents.
                SelectedSeries.ColormapDataSourceIndex = value.Key.Item2;
                SelectedSeries.ColormapSourceIsIndependent = value.Key.Item1;
                RaisePropertyChanged(nameof(SelectedSeriesColormapDataSourceName));
                // Switching source resets the colormap range to the new source's extents, so
                // values from the old source are not reused.
                SelectedSeriesMaxColormapValueReset?.Execute(null);
                SelectedSeriesMinColormapValueReset?.Execute(null);
                SelectedChartBaseViewModel?.BaseSeriesUpdatePrimaryData(SelectedSeries!.SeriesKey);
                SelectedChartBaseViewModel?.UpdateColormapLegends();
                SelectedChart3DViewModel?.BaseSeriesUpdatePrimaryData(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the line should be shown for the currently selected series.
    /// </summary>
    public bool SelectedSeriesShowLine
    {
        get
        {
            return SelectedSeriesDefined && SelectedSeries!.LineShow;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.LineShow)
            {
                SelectedSeries.LineShow = value;
                RaisePropertyChanged(nameof(SelectedSeriesShowLine));
                SelectedChart2DViewModel?.UpdateSeriesPrimaryLine(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get the currently selected series's line width.
    /// </summary>
    public int SelectedSeriesLineWidth
    {
        get
        {
            return SelectedSeries is not null ? SelectedSeries.LineWidth : 0;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.LineWidth)
            {
                SelectedSeries.LineWidth = value;
                RaisePropertyChanged(nameof(SelectedSeriesLineWidth));
                SelectedChart2DViewModel?.UpdateSeriesPrimaryLine(SelectedSeries!.SeriesKey);
                SelectedChart2DViewModel?.UpdateSeriesPrimaryLineStyle(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's line style.
    /// </summary>
    public SeriesModel.LineStyles SelectedSeriesLineStyle
    {
        get
        {
            return SelectedSeries is not null ? SelectedSeries.LineStyle : SeriesModel.LineStyles.Solid;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.LineStyle)
            {
                SelectedSeries.LineStyle = value;
                RaisePropertyChanged(nameof(SelectedSeriesLineStyle));
                SelectedChart2DViewModel?.UpdateSeriesPrimaryLineStyle(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the marker should be shown for the currently selected series.
    /// </summary>
    public bool SelectedSeriesShowMarker
    {
        get
        {
            return SelectedSeriesDefined && SelectedSeries!.MarkerShow;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.MarkerShow)
            {
                SelectedSeries.MarkerShow = value;
                RaisePropertyChanged(nameof(SelectedSeriesShowMarker));
                SelectedChartBaseViewModel?.SeriesUpdatePrimaryMarker(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get the currently selected series's marker size.
    /// </summary>
    public float SelectedSeriesMarkerSize
    {
        get
        {
            return SelectedSeries is not null ? SelectedSeries.MarkerSize : 0;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.MarkerSize)
            {
                SelectedSeries.MarkerSize = value;
                RaisePropertyChanged(nameof(SelectedSeriesMarkerSize));
                SelectedChartBaseViewModel?.SeriesUpdatePrimaryMarker(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's marker type.
    /// </summary>
    public SeriesModel.MarkerTypes SelectedSeriesMarkerType
    {
        get
        {
            return SelectedSeries is not null ? SelectedSeries.MarkerType : SeriesModel.MarkerTypes.X;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.MarkerType)
            {
                SelectedSeries.MarkerType = value;
                RaisePropertyChanged(nameof(SelectedSeriesMarkerType));
                SelectedChartBaseViewModel?.SeriesUpdatePrimaryMarker(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the max min band for stacked series should be shown for the currently selected series.
    /// </summary>
    public bool SelectedSeriesShowMaxMinBand
    {
        get
        {
            return SelectedSeriesDefined && SelectedSeries!.ShowMaxMinBand;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.ShowMaxMinBand)
            {
                SelectedSeries.ShowMaxMinBand = value;
                RaisePropertyChanged(nameof(SelectedSeriesShowMaxMinBand));
                SelectedChart2DViewModel?.UpdateSeriesMaxMinBand(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's maximum bubble pixel size.
    /// </summary>
    public float SelectedSeriesBubbleMaxPixelSize
    {
        get
        {
            return SelectedSeriesDefined ? SelectedSeries!.BubbleMaxPixelSize : 0;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.BubbleMaxPixelSize)
            {
                SelectedSeries.BubbleMaxPixelSize = value;
                RaisePropertyChanged(nameof(SelectedSeriesBubbleMaxPixelSize));
                SelectedChart2DViewModel?.UpdateSeriesBubbleScaling(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's bubble scale factor.
    /// </summary>
    public float SelectedSeriesBubbleScaleFactor
    {
        get
        {
            return SelectedSeries is not null ? SelectedSeries.BubbleScaleFactor : 1f;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.BubbleScaleFactor)
            {
                SelectedSeries.BubbleScaleFactor = value;
                RaisePropertyChanged(nameof(SelectedSeriesBubbleScaleFactor));
                SelectedChart2DViewModel?.UpdateSeriesBubbleScaling(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's auto range value.
    /// </summary>
    public bool SelectedSeriesBubbleAutoRange
    {
        get
        {
            return SelectedSeriesDefined && SelectedSeries!.BubbleAutoRange;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.BubbleAutoRange)
            {
                SelectedSeries.BubbleAutoRange = value;
                RaisePropertyChanged(nameof(SelectedSeriesBubbleAutoRange));
                SelectedChart2DViewModel?.UpdateSeriesBubbleScaling(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's bubble data source name.
    /// </summary>
    public KeyValuePair<int, string> SelectedSeriesBubbleDataSourceName
    {
        get
        {
            // A negative index means no bubble source is set, and the picker shows an empty pair.
            if (SelectedSeries is null || SelectedSeries.BubbleDataSourceIndex < 0)
            {
                return new KeyValuePair<int, string>();
            }

            int toRet = SelectedSeries.BubbleDataSourceIndex;
            string retName = GlobalDependentNames![toRet];
            return new KeyValuePair<int, string>(toRet, retName);
        }
        set
        {
            if (SelectedSeriesDefined && value.Key != SelectedSeries!.BubbleDataSourceIndex)
            {
                SelectedSeries.BubbleDataSourceIndex = value.Key;
                RaisePropertyChanged(nameof(SelectedSeriesBubbleDataSourceName));
                SelectedChartBaseViewModel?.BaseSeriesUpdatePrimaryData(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the currently selected series's projection data source name.
    /// </summary>
    public KeyValuePair<int, string> SelectedSeriesProjectionDataSourceName
    {
        get
        {
            // A negative index means no projection source is set.
            if (SelectedSeries is null || SelectedSeries.ProjectionDataSourceIndex < 0)
            {
                return new KeyValuePair<int, string>();
            }

            int toRet = SelectedSeries.ProjectionDataSourceIndex;
            string retName = GlobalIndependentCollectionNames![toRet];
            return new KeyValuePair<int, string>(toRet, retName);
        }
        set
        {
            if (SelectedSeriesDefined && value.Key != SelectedSeries!.ProjectionDataSourceIndex)
            {
                SelectedSeries.ProjectionDataSourceIndex = value.Key;
                RaisePropertyChanged(nameof(SelectedSeriesProjectionDataSourceName));
                SelectedChartBaseViewModel?.UpdateSeriesProjectionDataSource(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the series stacked group currently selected series is in.
    /// </summary>
    public int SelectedSeriesStackingGroup
    {
        get
        {
            return SelectedSeries is not null ? SelectedSeries.StackingGroup : 0;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.StackingGroup)
            {
                SelectedSeries.StackingGroup = value;
                RaisePropertyChanged(nameof(SelectedSeriesStackingGroup));
                SelectedChart2DViewModel?.UpdateSeriesStackedGroupID(SelectedSeries!.SeriesKey);
                // Changing the group changes the stacking sums, so the series data is
                // recalculated, not just restyled.
                SelectedChartBaseViewModel?.BaseSeriesUpdatePrimaryData(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the colormap of the currently selected series.
    /// </summary>
    public SeriesModel.Colormaps SelectedSeriesColormap
    {
        get
        {
            return SelectedSeries is not null ? SelectedSeries.Colormap : SeriesModel.Colormaps.Viridis;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.Colormap)
            {
                SelectedSeries.Colormap = value;
                RaisePropertyChanged(nameof(SelectedSeriesColormap));
                SelectedChart2DViewModel?.UpdateSeriesPrimaryPaletteProvider(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the currently selected series's colormap should show a legend.
    /// </summary>
    public bool SelectedSeriesColormapShowLegend
    {
        get
        {
            return SelectedSeries is not null && SelectedSeries.ColormapShowLegend;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.ColormapShowLegend)
            {
                SelectedSeries.ColormapShowLegend = value;
                RaisePropertyChanged(nameof(SelectedSeriesColormapShowLegend));
                SelectedChartBaseViewModel?.UpdateColormapLegends();
            }
        }
    }
    /// <summary>
    /// Get / Set whether or not the projection feature should be used for the currently selected series.
    /// </summary>
    public bool SelectedSeriesProject
    {
        get
        {
            return SelectedSeriesDefined && SelectedSeries!.UseProjection;
        }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.UseProjection)
            {
                SelectedSeries.UseProjection = value;
                RaisePropertyChanged(nameof(SelectedSeriesProject));
                SelectedChartBaseViewModel?.SeriesUpdateProjection(SelectedSeries!.SeriesKey);
            }
        }
    }
    /// <summary>
    /// Get / Set the opacity of the max min band for stacked series in the currently selected chart.
    /// </summary>
    public float SelectedSeriesMaxMinBandOpacity
    {
        get { return SelectedSeries is not null ? SelectedSeries.MaxMinBandOpacity : 0.1f; }
        set
        {
            if (SelectedSeriesDefined && value != SelectedSeries!.MaxMinBandOpacity)
            {
                SelectedSeries.MaxMinBandOpacity = value;
                RaisePropertyChanged(nameof(SelectedSeriesMaxMinBandOpacity));
                SelectedChart2DViewModel?.UpdateMaxMinBandOpacity(SelectedSeries!.SeriesKey);
            }
        }
    }


    #endregion

    #region Commands

    /// <summary>
    /// Command to delete the current series, switching to a different series if one exists.
    /// </summary>
    public RelayCommand SelectedSeriesDelete
    {
        get
        {
            _selectedSeriesDelete ??= new RelayCommand(SelectedSeriesDeleteExecute, () => GlobalValidModelLoadedWithData && SelectedChartDefined && SelectedSeriesDefined);
            return _selectedSeriesDelete;
        }
    }
    /// <summary>
    /// Handles deletion of series and changing all but the current selected single series.
    /// </summary>
    public void SelectedSeriesDeleteExecute()
    {
        if (GlobalModel is null || !(GlobalModel.SelectedChartKey is not null && SelectedChartDefined && GlobalModel.SelectedSeriesKey is not null && SelectedSeries is not null))
        {
            return;
        }
        // Both keys are read from the model because the SelectedChart and SelectedSeries setters
        // keep them in sync.
        ChartModel selCh = GlobalModel!.ChartData![(int)GlobalModel!.SelectedChartKey!];
        int selSerK = (int)GlobalModel.SelectedSeriesKey!;
        // The series is removed from the model first, then from whichever of the 2D or 3D charts
        // is present.
        _ = selCh.Series!.Remove(selSerK);
        RaisePropertyChanged(nameof(SelectedChartSeriesCollection));
        SelectedChart2DViewModel?.UpdateSeriesDelete(selSerK);
        SelectedChart3DViewModel?.UpdateSeriesDelete(selSerK);
        GlobalExplorerViewModel?.BuildTree();
        // The first remaining series becomes selected. With none left, the old selection object
        // stays in place.
        if (selCh.Series.Count > 0)
        {
            SelectedSeries = selCh.Series.First().Value;
        }
    }
    /// <summary>
    /// Command to add independent axis to series.
    /// </summary>
    public RelayCommand SelectedSeriesMoveToNewXAxis
    {
        get
        {
            // Moving a series to a new axis needs a 2D chart. CreateNewEmptyAxis is called only on
            // the 2D view model.
            _selectedSeriesMoveToNewXAxis ??= new RelayCommand(SelectedSeriesMoveToNewXAxisExecute, () => SelectedChartIs2D);
            return _selectedSeriesMoveToNewXAxis;
        }
    }
    /// <summary>
    /// Handles when the add independent axis is pressed, adds in some default range settings for the new series based on
    /// the current independent data source range.
    /// </summary>
    public void SelectedSeriesMoveToNewXAxisExecute()
    {
        if (GlobalModel is null || SelectedChart is null || SelectedSeries is null || SelectedChart2DViewModel is null)
        {
            return;
        }

        (float minimum, float maximum) = GlobalModel.GetOverallIndependentRange(new HashSet<int>() { SelectedSeries.XDataSourceIndex });

        // For example, XDataSourceIndex 1 with collection "Geometry" gives "New X Axis
        // [Geometry]". The new axis starts at that source's overall min and max.
        string name = $"New X Axis [{GlobalModel.RawData.IndependentCollectionNames[SelectedSeries.XDataSourceIndex]}]";
        AxisModel? newAxis = SelectedChart2DViewModel.CreateNewEmptyAxis(AxisModel.AxisTypes.X, name, new SciChart.Data.Model.DoubleRange(minimum, maximum));
        if (newAxis is null)
        {
            return;
        }

        // The series key is changed only after the axis exists, so the series never points at a
        // missing axis.
        SelectedSeries.XAxisKey = newAxis.AxisKey;
        SelectedChart2DViewModel.UpdateSeriesPrimaryAxis(SelectedSeries!.SeriesKey);

        RaisePropertyChanged(nameof(SelectedChartAllAxes));
        RaisePropertyChanged(nameof(SelectedChartXAxes));
        RaisePropertyChanged(nameof(SelectedSeriesXDataAxis));
        RaisePropertyChanged(nameof(SelectedAxisTitle));

        GlobalExplorerViewModel?.BuildTree();
        GlobalExplorerViewModel?.ChangeSelection(ExplorerViewModel.TreeViewItem.ItemTypes.Axis, SelectedChart.ChartKey, newAxis.AxisKey);
    }
    /// <summary>
    /// Command to add dependent axis to series.
    /// </summary>
    public RelayCommand SelectedSeriesMoveToNewYAxis
    {
        get
        {
            _selectedSeriesMoveToNewYAxis ??= new RelayCommand(SelectedSeriesMoveToNewYAxisExecute, () => SelectedChartIs2D);
            return _selectedSeriesMoveToNewYAxis;
        }
    }
    /// <summary>
    /// Handles when the add dependent axis is pressed, adds in some default range settings for the new series based on
    /// the current dependent data source range.
    /// </summary>
    public void SelectedSeriesMoveToNewYAxisExecute()
    {
        if (GlobalModel is null || SelectedChart is null || SelectedSeries is null || SelectedChart2DViewModel is null)
        {
            return;
        }

        (float minimum, float maximum) = GlobalModel.GetOverallDependentRange(new HashSet<int>() { SelectedSeries.YDataSourceIndex });

        // The name uses the dependent parameter name. For example, index 0 named "Drag" gives "New
        // Y Axis [Drag]".
        string name = $"New Y Axis [{GlobalModel.RawData.DependentParameterNames[SelectedSeries.YDataSourceIndex]}]";
        AxisModel? newAxis = SelectedChart2DViewModel.CreateNewEmptyAxis(AxisModel.AxisTypes.Y, name, new SciChart.Data.Model.DoubleRange(minimum, maximum));
        if (newAxis is null)
        {
            return;
        }

        SelectedSeries.YAxisKey = newAxis.AxisKey;
        SelectedChart2DViewModel.UpdateSeriesPrimaryAxis(SelectedSeries!.SeriesKey);

        RaisePropertyChanged(nameof(SelectedChartAllAxes));
        RaisePropertyChanged(nameof(SelectedChartYAxes));
        RaisePropertyChanged(nameof(SelectedSeriesYDataAxis));
        RaisePropertyChanged(nameof(SelectedAxisTitle));


        GlobalExplorerViewModel?.BuildTree();
        GlobalExplorerViewModel?.ChangeSelection(ExplorerViewModel.TreeViewItem.ItemTypes.Axis, SelectedChart.ChartKey, newAxis.AxisKey);
    }
    /// <summary>
    /// Command to reset the name of the selected series to data source.
    /// </summary>
    public RelayCommand SelectedSeriesResetNameToDataSource
    {
        get
        {
            _selectedSeriesResetNameToDataSource ??= new RelayCommand(SelectedSeriesResetNameToDataSourceExecute, () => SelectedSeriesDefined);
            return _selectedSeriesResetNameToDataSource;
        }
    }
    /// <summary>
    /// Handles resetting the series name when the reset name button is clicked.
    /// </summary>
    public void SelectedSeriesResetNameToDataSourceExecute()
    {
        SelectedSeriesTitle = ParametricStudyModel.GetDefaultSeriesTitle(GlobalModel, SelectedSeries);
    }
    /// <summary>
    /// Command to set the colormap min value to the data source range min.
    /// </summary>
    public RelayCommand SelectedSeriesMinColormapValueReset
    {
        get
        {
            _selectedSeriesMinColormapValueReset ??= new RelayCommand(SelectedSeriesMinColormapValueResetExecute, () => SelectedSeriesDefined && SelectedChartDefined && GlobalModel is not null);
            return _selectedSeriesMinColormapValueReset;
        }
    }
    /// <summary>
    /// Resets the min colormap value based on attached visualization and definition (if not set, uses -100).
    /// </summary>
    public void SelectedSeriesMinColormapValueResetExecute()
    {
        if (SelectedSeries is null || SelectedChart is null || GlobalModel is null)
        {
            return;
        }
        if (SelectedSeries.ColormapSourceIsIndependent)
        {
            float toSet = GlobalModel.ProcessedData.IndependentMinimums![SelectedSeries.ColormapDataSourceIndex];
            // NaN or infinite extents, for example from a source without finite values, fall back
            // to -100 so the colormap still has a usable finite minimum.
            if (float.IsNaN(toSet) || float.IsInfinity(toSet))
            {
                SelectedSeries.ColormapMinValue = -100;
            }
            else
            {
                SelectedSeries.ColormapMinValue = toSet;
            }
        }
        else
        {
            float toSet = GlobalModel.ProcessedData.DependentMinimums![SelectedSeries.ColormapDataSourceIndex];
            if (float.IsNaN(toSet) || float.IsInfinity(toSet))
            {
                SelectedSeries.ColormapMinValue = -100;
            }
            else
            {
                SelectedSeries.ColormapMinValue = toSet;
            }
        }
        SelectedChart2DViewModel?.UpdateSeriesPrimaryPaletteProvider(SelectedSeries.SeriesKey);
        RaisePropertyChanged(nameof(SelectedSeriesMinColormapValue));
    }
    /// <summary>
    /// Command to set the colormap max value to the data source range max.
    /// </summary>
    public RelayCommand SelectedSeriesMaxColormapValueReset
    {
        get
        {
            _selectedSeriesMaxColormapValueReset ??= new RelayCommand(SelectedSeriesMaxColormapValueResetExecute, () => SelectedSeriesDefined && SelectedChartDefined && GlobalModel is not null);
            return _selectedSeriesMaxColormapValueReset;
        }
    }
    /// <summary>
    /// Resets the max colormap value based on attached visualization and definition (if not set, uses 100).
    /// </summary>
    public void SelectedSeriesMaxColormapValueResetExecute()
    {
        if (SelectedSeries is null || SelectedChart is null || GlobalModel is null)
        {
            return;
        }
        if (SelectedSeries.ColormapSourceIsIndependent)
        {
            float toSet = GlobalModel.ProcessedData.IndependentMaximums![SelectedSeries.ColormapDataSourceIndex];
            // The same fallback applies to the maximum, using 100.
            if (float.IsNaN(toSet) || float.IsInfinity(toSet))
            {
                SelectedSeries.ColormapMaxValue = 100;
            }
            else
            {
                SelectedSeries.ColormapMaxValue = toSet;
            }
        }
        else
        {
            float toSet = GlobalModel.ProcessedData.DependentMaximums![SelectedSeries.ColormapDataSourceIndex];
            if (float.IsNaN(toSet) || float.IsInfinity(toSet))
            {
                SelectedSeries.ColormapMaxValue = 100;
            }
            else
            {
                SelectedSeries.ColormapMaxValue = toSet;
            }
        }
        SelectedChart2DViewModel?.UpdateSeriesPrimaryPaletteProvider(SelectedSeries.SeriesKey);
        RaisePropertyChanged(nameof(SelectedSeriesMaxColormapValue));
    }
    /// <summary>
    /// Command to change the colormap of the currently selected series.
    /// </summary>
    public RelayCommand<SeriesModel.Colormaps> SelectedSeriesSetColorMap
    {
        get
        {
            // Can-execute ignores the colormap argument and depends only on a series being
            // selected.
            _selectedSeriesSetColorMap ??= new RelayCommand<SeriesModel.Colormaps>(SelectedSeriesSetColorMapExecute, colormap => SelectedSeriesDefined);
            return _selectedSeriesSetColorMap;
        }
    }
    /// <summary>
    /// Handles when the set colormap button is clicked, the button passes itself in as the value, thus it assigns the
    /// colormap to be the given value.
    /// </summary>
    /// <param name="colormap"></param>
    public void SelectedSeriesSetColorMapExecute(SeriesModel.Colormaps colormap)
    {
        // This writes to the model directly rather than through SelectedSeriesColormap, so it also
        // refreshes the legends and 3D data, which that setter does not.
        SelectedSeries!.Colormap = colormap;
        RaisePropertyChanged(nameof(SelectedSeriesColormap));
        SelectedChart2DViewModel?.UpdateSeriesPrimaryPaletteProvider(SelectedSeries!.SeriesKey);
        SelectedChartBaseViewModel?.UpdateColormapLegends();
        SelectedChart3DViewModel?.BaseSeriesUpdatePrimaryData(SelectedSeries!.SeriesKey);
    }

    #endregion

    /// <summary>
    /// Raises the INPC for chart to force the UI to refresh.
    /// </summary>
    public void SelectedSeriesRaiseAllChanged()
    {

        RaisePropertyChanged(nameof(GlobalQuickAddViewModel));
        RaisePropertyChanged(nameof(SelectedSeriesTitle));
        SelectedSeriesResetNameToDataSource?.RaiseCanExecuteChanged();
        RaisePropertyChanged(nameof(SelectedSeriesColor));
        RaisePropertyChanged(nameof(SelectedSeriesColorImage));
        RaisePropertyChanged(nameof(SelectedSeriesColorDataSourceImage));
        RaisePropertyChanged(nameof(SelectedSeriesShowLine));
        RaisePropertyChanged(nameof(SelectedSeriesLineStyle));
        RaisePropertyChanged(nameof(SelectedSeriesLineWidth));
        RaisePropertyChanged(nameof(SelectedSeriesShowMarker));
        RaisePropertyChanged(nameof(SelectedSeriesMarkerSize));
        RaisePropertyChanged(nameof(SelectedSeriesMarkerType));
        RaisePropertyChanged(nameof(SelectedSeriesYDataName));
        RaisePropertyChanged(nameof(SelectedSeriesYDataAxis));
        SelectedSeriesMoveToNewXAxis?.RaiseCanExecuteChanged();
        RaisePropertyChanged(nameof(SelectedSeriesXDataName));
        RaisePropertyChanged(nameof(SelectedSeriesXDataAxis));
        SelectedSeriesMoveToNewYAxis?.RaiseCanExecuteChanged();
        RaisePropertyChanged(nameof(SelectedSeriesZDataName));
        RaisePropertyChanged(nameof(SelectedSeriesZDataAxis));
        RaisePropertyChanged(nameof(SelectedSeriesColorsource));
        RaisePropertyChanged(nameof(SelectedSeriesColormap));
        SelectedSeriesSetColorMap?.RaiseCanExecuteChanged();
        RaisePropertyChanged(nameof(SelectedSeriesColormapDataSourceName));
        RaisePropertyChanged(nameof(SelectedSeriesMinColormapValue));
        RaisePropertyChanged(nameof(SelectedSeriesMaxColormapValue));
        RaisePropertyChanged(nameof(SelectedSeriesColormapShowLegend));
        RaisePropertyChanged(nameof(SelectedSeriesBubbleAutoRange));
        RaisePropertyChanged(nameof(SelectedSeriesBubbleDataSourceName));
        RaisePropertyChanged(nameof(SelectedSeriesBubbleScaleFactor));
        RaisePropertyChanged(nameof(SelectedSeriesBubbleMaxPixelSize));
        RaisePropertyChanged(nameof(SelectedSeriesProject));
        RaisePropertyChanged(nameof(SelectedSeriesProjectionDataSourceName));
        SelectedSeriesDelete?.RaiseCanExecuteChanged();
        RaisePropertyChanged(nameof(SelectedSeriesShowMaxMinBand));
        RaisePropertyChanged(nameof(SelectedSeriesMaxMinBandOpacity));
        RaisePropertyChanged(nameof(SelectedSeriesStackingGroup));
        RaisePropertyChanged(nameof(SelectedSeriesDefined));
        RaisePropertyChanged(nameof(SelectedSeriesRequiresZ));
        RaisePropertyChanged(nameof(SelectedSeriesAllowsColormap));
        RaisePropertyChanged(nameof(SelectedSeriesRequiresColormap));
        RaisePropertyChanged(nameof(SelectedSeriesColormapInUse));
        RaisePropertyChanged(nameof(SelectedSeriesIsBubble));
        RaisePropertyChanged(nameof(SelectedSeriesAllowsStacking));
        RaisePropertyChanged(nameof(SelectedSeriesAllowsLineStyling));
        RaisePropertyChanged(nameof(SelectedSeriesAllowsMarkerStyling));
        RaisePropertyChanged(nameof(SelectedSeriesAllowsMarkerShowHide));
        RaisePropertyChanged(nameof(SelectedSeriesIs2DBubble));
        RaisePropertyChanged(nameof(SelectedSeriesAllowsRange));
        RaisePropertyChanged(nameof(SelectedSeriesAllowsProjection));

    }
    /// <summary>
    /// Handles changing the series primary color image color (visual information given to user).
    /// </summary>
    /// <param name="element"></param>
    /// <param name="hashtable"></param>
    private void SelectedSeriesUpdateColorImageSvg(DevExpress.Utils.Svg.SvgElement element, System.Collections.Hashtable hashtable)
    {
        // The icon's element styled "Green" is the swatch. Its style is dropped and its fill set
        // to the series color. ColorTranslator.ToHtml yields a name for named colors, such as
        // "Red", and "#RRGGBB" otherwise, such as "#1F77B4".
        if (element.StyleName == "Green")
        {
            element.Styles.Clear();
            hashtable["StyleName"] = string.Empty;
            hashtable["Fill"] = System.Drawing.ColorTranslator.ToHtml(SelectedSeriesColor);
        }
    }
    /// <summary>
    /// Handles changing the series data source color image color (visual information given to user).
    /// </summary>
    /// <param name="element"></param>
    /// <param name="hashtable"></param>
    private void SelectedSeriesUpdateColorDataSourceImageSvg(DevExpress.Utils.Svg.SvgElement element, System.Collections.Hashtable hashtable)
    {
        if (GlobalModel is null || SelectedSeries is null)
        {
            return;
        }
        if (element.StyleName == "Green")
        {
            element.Styles.Clear();
            hashtable["StyleName"] = string.Empty;
            // The data-source swatch shows the color of the series' Y source, which is one of the
            // model's dependent colors.
            hashtable["Fill"] = System.Drawing.ColorTranslator.ToHtml(GlobalModel.DependentColors[SelectedSeries.YDataSourceIndex]);
        }
    }

    #endregion
}
#pragma warning restore CA1416
