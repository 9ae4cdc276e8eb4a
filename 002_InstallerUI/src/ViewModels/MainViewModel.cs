// WPF Installer ViewModels/MainViewModel.cs
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Windows.Input;
using System.Windows.Threading;

using Microsoft.Practices.Prism.Commands;
using Microsoft.Practices.Prism.Mvvm;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

using Newtonsoft.Json;

using System.ComponentModel.Composition;

namespace InstallerUI.ViewModels
{
	/// <summary>
	/// Drives a WiX Burn bootstrapper UI and the screen flow around it, holding one shared
	/// Model.Model. The constructor subscribes to the engine's detect, plan, apply and execute
	/// events, and each handler logs itself through LogEvent. Detection fills the model with facts
	/// about the installed build, related bundles and previous versions; DetectComplete then shows
	/// the uninstall, update or licence/system-check screen, or plans automatically when the
	/// display is not Full. Install, Uninstall and Repair set engine variables and call Plan;
	/// PlanComplete calls Apply, and ApplyComplete settles restart state and the result screen.
	/// Screens change by setting ViewModel, which hands the shared model to the new screen's
	/// OnLoad; callbacks that touch bound state go through RunOnUIThread.
	/// </summary>
	[Export]
	[PartCreationPolicy(CreationPolicy.Shared)]
	public class MainViewModel : BindableBase
	{
		#region UIInteractionService

		/// <summary>
		/// The constructor also assigns this field from the bootstrapper. Handlers use it to run
		/// work on the UI thread, show message boxes, get the window handle for Apply, and exit.
		/// </summary>
		[Import]
		private IUIInteractionService interactionService;

		#endregion

		#region ViewModel_State

		/// <summary>
		/// Kept for its Command (Display and Action), for ExitCode and for the restart flag; the
		/// constructor subscribes to its events.
		/// </summary>
		private InstallerUIBootstrapper bootstrapper;
		/// <summary>
		/// Source of string and numeric variables and of Plan, Apply and Log; detection handlers
		/// and Install/Repair share state through its variables.
		/// </summary>
		private Engine engine;

		/// <summary>
		/// Confirm and dismiss commands for the cancel overlay that CancelVisible shows.
		/// </summary>
		private DelegateCommand _dialogYesCommand;
		private DelegateCommand _dialogNoCommand;

		/// <summary>
		/// The Retry, Ignore and close-apps commands each store a Result in the model and then
		/// clear FilesInUseVisible, which ends the wait loop in the ExecuteFilesInUse handler.
		/// </summary>
		private DelegateCommand _dialogRetryCommand;
		private DelegateCommand _dialogIgnoreCommand;
		private DelegateCommand _dialogFIUCloseAppsCommand;

		/// <summary>
		/// Both flags feed the computed DialogVisible property, so their setters also raise its
		/// change notice.
		/// </summary>
		private bool _cancelVisible = false;
		private bool _filesInUseVisible = false;

		/// <summary>
		/// Used to fetch child view models by type whenever a handler switches screens or updates
		/// progress.
		/// </summary>
		private System.ComponentModel.Composition.Hosting.CompositionContainer _container;
		/// <summary>
		/// The single model that every child view model receives through OnLoad; detection,
		/// commands and Install/Repair all read and write it.
		/// </summary>
		private Model.Model _model;

		#endregion

		#region StringEnumeratorVariables

		// Bootstrapper strings
		private const string BootstrapperAppDataFilename = "BootstrapperApplicationData.xml";
		/// <summary>
		/// Bound to the "wix" prefix so the XPath query can match the namespaced elements in the
		/// application data file.
		/// </summary>
		private const string BootstrapperXMLNamespace = "http://schemas.microsoft.com/wix/2010/BootstrapperApplicationData";

		#endregion

		#region Constructors

		/// <summary>
		/// Backing field for ViewModel; it stays null until the first screen is chosen.
		/// </summary>
		private ViewModelBase _viewModel;

		#endregion

		#region ICommands

		public ICommand DialogYesCommand
		{
			get { return _dialogYesCommand; }
		}

		public ICommand DialogNoCommand
		{
			get { return _dialogNoCommand; }
		}

		public ICommand DialogRetryCommand
		{
			get { return _dialogRetryCommand; }
		}

		public ICommand DialogIgnoreCommand
		{
			get { return _dialogIgnoreCommand; }
		}

		public ICommand DialogFIUCloseAppsCommand
		{
			get { return _dialogFIUCloseAppsCommand; }
		}

		#endregion

		#region PublicProperties

		public bool CancelVisible
		{
			get
			{
				return _cancelVisible;
			}
			set
			{
				// SetProperty only notifies about CancelVisible itself, so the computed
				// DialogVisible is raised next.
				SetProperty(ref _cancelVisible, value);
				RaiseDialogVisible();
			}
		}

		/// <summary>
		/// DialogVisible has no backing field, so its change notice has to be raised by hand
		/// whenever any of its inputs changes.
		/// </summary>
		public void RaiseDialogVisible()
		{
			OnPropertyChanged("DialogVisible");
		}

		public bool DialogVisible
		{
			get
			{
				// True when any overlay is up. A null ViewModel counts as no custom dialog, so
				// this is safe to read before the first screen is set.
				return _cancelVisible || _filesInUseVisible || ((ViewModel != null) && ViewModel.CustomDialogVisible);
			}
		}

		public bool FilesInUseVisible
		{
			get
			{
				return _filesInUseVisible;
			}
			set
			{
				SetProperty(ref _filesInUseVisible, value);
				RaiseDialogVisible();
			}
		}
		#endregion

		/// <summary>
		/// Maps package ids to display names for the progress screen. It reads the bootstrapper
		/// application data XML in the executing assembly's folder and keeps only
		/// WixPackageProperties elements that have both Package and DisplayName attributes.
		/// </summary>
		private void BuildPackageIDToDisplayNameMap()
		{
			var map = new Dictionary<string, string>();
			try
			{
				// The path comes from the assembly's own location, not the working directory, so
				// it works no matter where the process was started from.
				var doc = new System.Xml.XPath.XPathDocument(new StreamReader(Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), BootstrapperAppDataFilename)));
				var nav = doc.CreateNavigator();

				var namespaceManager = new System.Xml.XmlNamespaceManager(nav.NameTable);
				namespaceManager.AddNamespace("wix", BootstrapperXMLNamespace);

				string query = "//wix:BootstrapperApplicationData/wix:WixPackageProperties[@DisplayName and @Package]";
				foreach (System.Xml.XPath.XPathNavigator node in nav.Select(query, namespaceManager))
				{
					// When a Package id repeats, the later element's DisplayName replaces the
					// earlier one.
					map[node.SelectSingleNode("@Package", namespaceManager).Value] = node.SelectSingleNode("@DisplayName", namespaceManager).Value;
				}
			}
			catch (Exception)
			{
			}

			// Assigned even when reading failed: a missing file or bad XML leaves the map empty,
			// or holding whatever was added before the exception, so lookups still have a map.
			_model.IDToDisplayNameMap = map;
		}

		/// <summary>
		/// MEF supplies the bootstrapper, engine and container. The model must exist before the
		/// commands and handlers capture it, and all handlers are attached before the engine starts
		/// raising events.
		/// </summary>
		[ImportingConstructor]
		public MainViewModel(InstallerUIBootstrapper bootstrapper, Engine engine, System.ComponentModel.Composition.Hosting.CompositionContainer container)
		{
			this.bootstrapper = bootstrapper;
			this.interactionService = bootstrapper;
			this.engine = engine;
			this._container = container;

			this._model = new Model.Model
			{
				Mode = Model.InstallMode.INSTALL,
				EnableUpgrade = (this.engine.StringVariables["ENABLEUPGRADE"] == "1"),
				Version = new System.Version(this.engine.StringVariables["WixBundleVersion"]),
				SuppressAUCheck = (this.engine.StringVariables["SUPPRESSAUCHECK"] == "1"),
				CurrentBuildInstalled = false,
				CurrentBuildInstalledDSOnly = false,
				UpdatingPreviousPackage = false,
				UpdatingFrom = new Version(0, 0, 0, 0),
				ErrorCollection = new List<Microsoft.Tools.WindowsInstallerXml.Bootstrapper.ErrorEventArgs>(),
				PackageResultCollection = new List<ExecutePackageCompleteEventArgs>()
			};

			// Sets the unversioned default install folder and start folder; Install later passes
			// InstallFolder to INSTALLDIR in Full display.
			GetDefaultFolders(ref this._model, false);

			this._dialogYesCommand = new DelegateCommand(() =>
			{
				// Confirming the cancel prompt goes straight to the failure screen, which loads
				// with the current model and its collected errors.
				this.ViewModel = container.GetExport<ViewModels.InstallFailedViewModel>().Value;
				this.CancelVisible = false;
			});

			this._dialogNoCommand = new DelegateCommand(() =>
			{
				this.CancelVisible = false;
			});

			this._dialogRetryCommand = new DelegateCommand(() =>
			{
				this._model.FilesInUseResult = Result.Retry;
				this.FilesInUseVisible = false;
			});
			this._dialogIgnoreCommand = new DelegateCommand(() =>
			{
				this._model.FilesInUseResult = Result.Ignore;
				this.FilesInUseVisible = false;
			});
			this._dialogFIUCloseAppsCommand = new DelegateCommand(() =>
			{
				this._model.FilesInUseResult = Result.Yes;
				this.FilesInUseVisible = false;
			});

			// ea.Installed is stored here because DetectPackageComplete and DetectComplete branch
			// on it later in the same detect pass.
			bootstrapper.DetectBegin += (_, ea) =>
			{
				this.LogEvent("DetectBegin", ea);

				_model.CurrentBuildInstalled = ea.Installed;
			};

			bootstrapper.DetectRelatedBundle += (_, ea) =>
			{
				this.LogEvent("DetectRelatedBundle", ea);

				// Counts only upgrade, patch or update relations whose planned operation is a
				// major upgrade or minor update. UpdatingFrom keeps the highest such version:
				// bundles at 23.1 and 23.4 leave 23.4, and DetectComplete compares its Major with
				// this bundle's Major.
				if ((RelationType.Upgrade == ea.RelationType || RelationType.Patch == ea.RelationType || RelationType.Update == ea.RelationType) && ((RelatedOperation.MajorUpgrade == ea.Operation) || (RelatedOperation.MinorUpdate == ea.Operation)))
				{
					if (ea.Version > this._model.UpdatingFrom)
					{
						this._model.UpdatingFrom = ea.Version;
					}

					this._model.UpdatingPreviousPackage = true;
				}

				// Stores the product code of a detected related bundle with major version 24;
				// PlanRelatedBundle matches it later to force that bundle's removal.
				if (RelationType.Detect == ea.RelationType && ea.Version.Major == 24)
				{
					this.engine.StringVariables["UpgradableBundleProductCodeV24"] = ea.ProductCode;
				}

				// The |= means one related bundle reporting Downgrade keeps the flag set for the
				// rest of detection. It runs on the UI thread because Downgrade is a bound
				// property.
				interactionService.RunOnUIThread(() => { this.Downgrade |= (RelatedOperation.Downgrade == ea.Operation); });
			};

			bootstrapper.PlanRelatedBundle += (_, ea) =>
			{
				this.LogEvent("PlanRelatedBundle", ea);

				// Forces the stored bundle absent only when upgrade is enabled and the chosen
				// UpgradeVersion is 24. UpgradeVersion is set by DetectUpgradeVersions or
				// DoesSelectedInstallFolderContainPreviousVersion before planning.
				if (this._model.EnableUpgrade && this._model.UpgradeVersion == 24 && ea.BundleId == this.engine.StringVariables["UpgradableBundleProductCodeV24"])
				{
					ea.State = RequestState.ForceAbsent;
				}
			};

			bootstrapper.DetectPackageComplete += (s, ea) =>
			{
				this.LogEvent("DetectPackageComplete", ea);

				// The AccountsCurrentBuild package being absent while the bundle reports itself
				// installed marks a DS-only install. With no bundle installed, DataServiceOnly is
				// set when CurrentDataService is "1" and CurrentWorkbooks is not.
				if (ea.PackageId == "AccountsCurrentBuild" && ea.State == PackageState.Absent)
				{
					if (_model.CurrentBuildInstalled)
					{
						_model.CurrentBuildInstalledDSOnly = true;
					}
					else if (this.engine.StringVariables["CurrentDataService"] == "1" && this.engine.StringVariables["CurrentWorkbooks"] != "1")
					{
						// current 2017  DS installed but 2017 Accounts and 2016 Workbooks are not
						this.engine.StringVariables["DataServiceOnly"] = "1";
					}
				}
			};

			bootstrapper.DetectComplete += (s, ea) =>
			{
				this.LogEvent("DetectComplete", ea);

				// Routes to the public DetectComplete, which makes the screen and auto-plan
				// decisions.
				DetectComplete(s, ea);
			};

			bootstrapper.PlanComplete += (_, ea) =>
			{
				this.LogEvent("PlanComplete", ea);

				// Status is an HRESULT, so a negative value is a failed plan. Apply runs only on
				// success; on failure nothing else happens in this handler.
				if (0 <= ea.Status)
				{
					this.engine.Apply(interactionService.GetMainWindowHandle());
				}
			};

			bootstrapper.ApplyBegin += (_, ea) =>
			{
				this.LogEvent("ApplyBegin");

				interactionService.RunOnUIThread(() => { this.Installing = true; });
			};

			bootstrapper.ExecutePackageBegin += (_, ea) =>
			{
				this.LogEvent("ExecutePackageBegin", ea);
				// The progress view model is looked up from the container each time, and its bound
				// properties are changed only on the UI thread.
				var installProgressViewModel = container.GetExport<InstallProgressViewModel>().Value;
				// Looks the display name up in the map built from the application data file.
				interactionService.RunOnUIThread(() => { installProgressViewModel.CurrentPackage = _model.GetDisplayNameFromPackageID(ea.PackageId); });
			};

			bootstrapper.ExecutePackageComplete += (_, ea) =>
			{
				this.LogEvent("ExecutePackageComplete", ea);
				var installProgressViewModel = container.GetExport<InstallProgressViewModel>().Value;
				// Results are appended on the engine's callback thread before the UI update is
				// queued; the result screens read this list through the model.
				_model.PackageResultCollection.Add(ea);
				interactionService.RunOnUIThread(() => { installProgressViewModel.CurrentPackage = string.Empty; });
			};

			bootstrapper.ExecuteProgress += (_, ea) =>
			{
				this.LogEvent("ExecuteProgress", ea);
				var installProgressViewModel = container.GetExport<InstallProgressViewModel>().Value;
				// ProgressPercentage is the current package's progress and OverallPercentage the
				// whole apply's progress.
				interactionService.RunOnUIThread(() => { installProgressViewModel.LocalProgress = ea.ProgressPercentage; installProgressViewModel.GlobalProgress = ea.OverallPercentage; });
			};

			bootstrapper.ApplyComplete += (_, ea) =>
			{
				this.LogEvent("ApplyComplete", ea);
				// The exit code is set from the apply status before any UI work, so an early close
				// still reports it.
				this.bootstrapper.ExitCode = ea.Status;
				interactionService.RunOnUIThread(() =>
				{
					// Once true, from the RestartRequired event or an earlier pass, the value is
					// kept and not checked again.
					if (_model.RestartRequired == false)
					{
						// Either Burn's restart result or a nonzero RebootPending engine variable
						// means a restart is needed.
						_model.RestartRequired = (ApplyRestart.RestartRequired == ea.Restart || this.engine.NumericVariables["RebootPending"] != 0);

						// Per Microsoft KB - https://support.microsoft.com/en-us/help/3156016/visual-c-2015-redistributable-update#bkmk_upd ... Determine if reboot is required via SystemChecker 
						// "After all the binaries are updated and a restart is required, setup shows a pending restart notification to notify user when an application relies on a DLL and has already been loaded in memory. The Visual C++ Redistributable Setup doesn't require a restart upon successful installation."
						if (_model.RestartRequired == false && _model.Mode == Model.InstallMode.UNINSTALL) // The runtime removal can cause the pending restart to appear only for the uninstall case
						{
							// Failures in the system checker are logged and leave RestartRequired
							// false.
							try
							{
								var sysChecker = new SystemCheckerHarness.SystemChecker();
								_model.RestartRequired = sysChecker.RestartRequired();
								if (_model.RestartRequired)
								{
									LogEvent("Windows reports a reboot is required");
								}
							}
							catch (Exception checkerFaultEx)
							{
								LogEvent(string.Format("SystemChecker threw exception: {0}", checkerFaultEx.Message));
							}
						}
						else
						{
							LogEvent("Burn reports a reboot is required");
						}
					}
					// Only Full display shows a result screen; other display modes close straight
					// away with the exit code already set.
					if (Display.Full == this.bootstrapper.Command.Display)
					{
						// Zero is success; any other status, including positive values, goes to
						// the failure screen.
						if (0 == ea.Status)
						{
							this.ViewModel = container.GetExport<InstallSucceededViewModel>().Value;
						}
						else
						{
							// In addition to the Installer error handler providing display of get the not an Administrator error
							// When Display Mode == Full we should be able to check for Admin elevation because we j.
							// display the LicenceViewModel screen before the Install actually runs
							try
							{
								var sysChecker = new SystemCheckerHarness.SystemChecker();
								// An Elevate error is added only when the user is not an
								// administrator and no error has been collected, so the failure
								// screen has a reason to show.
								if (!sysChecker.UserIsAdmin() && _model.ErrorCollection.Count == 0)
								{
									// Built with fixed type, code, caption and icon values, the
									// non-admin resource message as its only data item, and
									// Result.Ok as the suggested result.
									var errorArgs = new Microsoft.Tools.WindowsInstallerXml.Bootstrapper.ErrorEventArgs(ErrorType.Elevate, "Bookkeeping Suite", 1925, "Failed Install", 32 /*MB_ICONERROR*/, new string[] { Resources.Resource1.nonadmin_error }, (int)Result.Ok);
									_model.ErrorCollection.Add(errorArgs);
								}
							}
							catch (Exception checkerFaultEx)
							{
								LogEvent(string.Format("SystemChecker threw exception: {0}", checkerFaultEx.Message));
							}
							this.ViewModel = container.GetExport<InstallFailedViewModel>().Value;
						}
					}
					else
					{
						// Non-Full display ends here with no result screen.
						this.CloseUIAndExit();
					}
				});
			};

			// Runs on the engine's callback thread. It shows the files-in-use overlay and then
			// blocks, checking once a second with no time limit, until a command clears the flag;
			// only then does the engine get the chosen Result.
			bootstrapper.ExecuteFilesInUse += (_, ea) =>
			{
				this.LogEvent("ExecuteFilesInUse", ea);

				this.FilesInUseVisible = true;
				while (this.FilesInUseVisible)
				{
					// wait for an answer
					System.Threading.Thread.Sleep(1000);
				}

				// Retry, Ignore or Yes (close apps), as stored by whichever command ended the
				// wait.
				ea.Result = _model.FilesInUseResult;
			};

			bootstrapper.Error += (_, ea) =>
			{
				this.LogEvent("Error", ea);

				// Collected for the failure screen; ApplyComplete checks whether this list is
				// empty before adding its own Elevate error.
				this._model.ErrorCollection.Add(ea);
			};

			bootstrapper.RestartRequired += (_, ea) =>
			{
				this.LogEvent("RestartRequired", ea);

				// Setting this first makes ApplyComplete keep the value instead of recomputing it.
				this._model.RestartRequired = true;
			};

			// Adds handlers that only log, for every engine event not handled above.
			SetupEventHandlersForLogging();

			// Built last; a failure here leaves an empty map and does not stop construction.
			BuildPackageIDToDisplayNameMap();
		}

		public void CloseUIAndExit()
		{
			bootstrapper.CloseUIAndExit();
		}

		/// <summary>
		/// Only sets the bootstrapper's flag; nothing here restarts the machine.
		/// </summary>
		public void RequestRestart()
		{
			bootstrapper.RestartRequestedByUser = true;
		}

		/// <summary>
		/// DATASERVICE installs set DataServiceOnly and skip ENABLEUPGRADE and INSTALLDIR.
		/// Otherwise ENABLEUPGRADE is only ever set to "1" here, never cleared, and INSTALLDIR is
		/// passed only in Full display. Planning leads to PlanComplete, which starts Apply.
		/// </summary>
		public void Install(Model.Model model)
		{
			if(model.Application == Model.InstallApplication.DATASERVICE)
			{
				engine.StringVariables["DataServiceOnly"] = "1";
			}
			else
			{
				if (model.EnableUpgrade)
				{
					engine.StringVariables["ENABLEUPGRADE"] = "1";
				}

				// gui mode usually accepts the default folder (can be modified)
				if (Display.Full == bootstrapper.Command.Display)
				{
					engine.StringVariables["INSTALLDIR"] = model.InstallFolder;
				}
			}
			
			engine.Plan(LaunchAction.Install);
		}

		/// <summary>
		/// The model argument isn't used; uninstall planning relies on what detection left in the
		/// engine.
		/// </summary>
		public void Uninstall(Model.Model model)
		{
			engine.Plan(LaunchAction.Uninstall);
		}

		/// <summary>
		/// Reads the shared _model field, not the model parameter, to decide on DataServiceOnly
		/// before planning a repair.
		/// </summary>
		public void Repair(Model.Model model)
		{
			if (_model.Application == Model.InstallApplication.DATASERVICE)
			{
				engine.StringVariables["DataServiceOnly"] = "1";
			}
			engine.Plan(LaunchAction.Repair);
		}

		/// <summary>
		/// Static so it can set defaults on any model. With versioned set, a resource format F and
		/// major version 25 give the folder "F v25", combined under the 32-bit Program Files
		/// folder.
		/// </summary>
		public static void GetDefaultFolders(ref Model.Model model, bool versioned = false)
		{
			string defaultFolderFormat = Resources.Resource1.default_installfolder_format;
			if (versioned)
			{
				defaultFolderFormat = string.Format("{0} v{1}", defaultFolderFormat, model.Version.Major);
			}
			model.InstallFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86), defaultFolderFormat);
			model.StartFolder = Resources.Resource1.default_startfolder;
		}
		#region ViewModel

		/// <summary>
		/// Switching screens goes through this setter only.
		/// </summary>
		public ViewModelBase ViewModel
		{
			get
			{
				return this._viewModel;
			}
			set
			{
				SetProperty(ref _viewModel, value);
				// OnLoad runs on every assignment, even when SetProperty sees the same instance
				// and raises no change notice, so each screen reloads from the shared model.
				_viewModel.OnLoad(this._model);
			}
		}

		#endregion

		#region LoggingHandlers
		/// <summary>
		/// These handlers only write log lines and change no state.
		/// </summary>
		private void SetupEventHandlersForLogging()
		{
			bootstrapper.Startup += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("Startup");
			};

			bootstrapper.Shutdown += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("Shutdown");
			};

			bootstrapper.SystemShutdown += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("SystemShutdown", ea);
			};

			bootstrapper.DetectCompatiblePackage += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectCompatiblePackage", ea);
			};

			bootstrapper.DetectForwardCompatibleBundle += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectForwardCompatibleBundle", ea);
			};

			bootstrapper.DetectMsiFeature += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectMsiFeature", ea);
			};

			bootstrapper.DetectPackageBegin += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectPackageBegin", ea);
			};

			bootstrapper.DetectPriorBundle += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectPriorBundle", ea);
			};

			bootstrapper.DetectRelatedMsiPackage += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectRelatedMsiPackage", ea);
			};

			bootstrapper.DetectTargetMsiPackage += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectTargetMsiPackage", ea);
			};

			bootstrapper.DetectUpdate += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectUpdate", ea);
			};

			bootstrapper.DetectUpdateBegin += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectUpdateBegin", ea);
			};

			bootstrapper.DetectUpdateComplete += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("DetectUpdateComplete", ea);
			};

			bootstrapper.Elevate += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("Elevate", ea);
			};

			bootstrapper.ExecuteBegin += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("ExecuteBegin", ea);
			};

			bootstrapper.ExecuteComplete += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("ExecuteComplete", ea);
			};

			bootstrapper.ExecuteMsiMessage += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("ExecuteMsiMessage", ea);
			};

			bootstrapper.ExecutePatchTarget += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("ExecutePatchTarget", ea);
			};

			bootstrapper.LaunchApprovedExeBegin += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("LaunchApprovedExeBegin");
			};

			bootstrapper.LaunchApprovedExeComplete += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("LaunchApprovedExeComplete", ea);
			};

			bootstrapper.PlanBegin += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("PlanBegin", ea);
			};

			bootstrapper.PlanCompatiblePackage += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("PlanCompatiblePackage", ea);
			};

			bootstrapper.PlanMsiFeature += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("PlanMsiFeature", ea);
			};

			bootstrapper.PlanPackageBegin += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("PlanPackageBegin", ea);
			};

			bootstrapper.PlanPackageComplete += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("PlanPackageComplete", ea);
			};

			bootstrapper.PlanTargetMsiPackage += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("PlanTargetMsiPackage", ea);
			};

			bootstrapper.Progress += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("Progress", ea);
			};

			bootstrapper.RegisterBegin += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("RegisterBegin");
			};

			bootstrapper.RegisterComplete += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("RegisterComplete", ea);
			};

			bootstrapper.ResolveSource += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("ResolveSource", ea);
			};

			bootstrapper.UnregisterBegin += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("UnregisterBegin", ea);
			};

			bootstrapper.UnregisterComplete += (_, ea) =>
			{
				/* donotlocalize */
				this.LogEvent("UnregisterComplete", ea);
			};
		}
		#endregion LoggingHandlers 

		#region DetectHandlers

		public InstallationState State
		{
			get { return this.StateValue; }
			// The explicit property name is passed to SetProperty because the backing field has a
			// different name from the property.
			set { SetProperty(ref this.StateValue, value, "State"); }
		}
		private InstallationState StateValue;

		public bool Downgrade
		{
			get { return this.DowngradeValue; }
			set { SetProperty(ref this.DowngradeValue, value, "Downgrade"); }
		}
		private bool DowngradeValue;

		public bool Installing
		{
			get { return this.InstallingValue; }
			set { SetProperty(ref this.InstallingValue, value, "Installing"); }
		}
		private bool InstallingValue;

		/// <summary>
		/// Decides what happens after detection. Non-Full uninstall switches to the progress screen
		/// and returns before the status checks. A failed detect (negative Status) does nothing
		/// more. Otherwise downgrades exit, the UI picks a screen, and non-Full or layout runs plan
		/// automatically.
		/// </summary>
		public void DetectComplete(object sender, DetectCompleteEventArgs e)
		{
			// Check uninstall command
			if (LaunchAction.Uninstall == bootstrapper.Command.Action)
			{
				if (Display.Full != bootstrapper.Command.Display)
				{
					engine.Log(LogLevel.Verbose, "Invoking automatic plan for uninstall");
					// Mode must be UNINSTALL before the progress screen loads, because OnLoad
					// receives this model and ApplyComplete later checks Mode.
					this._model.Mode = Model.InstallMode.UNINSTALL;
					this.ViewModel = _container.GetExport<InstallProgressViewModel>().Value;
					return;
				}
			}

			// Only check the bootstrapper status if we haven't already determined the Uninstall command path.
			if (0 <= e.Status)
			{
				// If downgrading, error out.
				if (this.Downgrade)
				{
					// Logged in every mode, but the message box appears only in Full display; the
					// UI then closes without planning.
					var message = "Sorry, we do not support downgrades.";
					engine.Log(LogLevel.Verbose, message);
					if (Display.Full == bootstrapper.Command.Display)
					{
						interactionService.ShowMessageBox(message);
					}
					interactionService.CloseUIAndExit();
					return;
				}
				else
				{
					// Otherwise show the install ui, no reason to explicitly check for cancel.
					interactionService.RunOnUIThread(() =>
					{
						// Runs first so UpgradeVersion and UpgradeFolder are in the model before
						// any screen's OnLoad reads them.
						this.DetectUpgradeVersions();
						// Three cases: this build already installed leads to the uninstall screen;
						// the same major version, or a current data service without current
						// workbooks, leads to the update screen; anything else is a fresh install
						// after system checks.
						if (this._model.CurrentBuildInstalled)
						{
							this.State = InstallationState.DetectedPresent;
							this.ViewModel = _container.GetExport<UninstallViewModel>().Value;
						}
						else if (this._model.UpdatingFrom.Major == this._model.Version.Major || (engine.StringVariables["CurrentDataService"] == "1" && engine.StringVariables["CurrentWorkbooks"] != "1"))
						{
							// update current year
							this.State = InstallationState.DetectedUpdate;
							// The update screen's OnLoad runs here, before the DataServiceOnly,
							// InstallFolder and Application changes below.
							this.ViewModel = _container.GetExport<UpdateViewModel>().Value;

							// This test looks at CurrentAccounts, while the branch condition above
							// looked at CurrentWorkbooks.
							if (engine.StringVariables["CurrentDataService"] == "1" && engine.StringVariables["CurrentAccounts"] != "1")
							{
								// current 2017  DS installed but 2017 Accounts and 2016 Workbooks are not
								this.engine.StringVariables["DataServiceOnly"] = "1";
							}

							if (this.engine.StringVariables["DataServiceOnly"] != "1")
							{
								// Without CurrentAccountsLocation the default install folder from
								// GetDefaultFolders stays.
								if (engine.StringVariables.Contains("CurrentAccountsLocation"))
								{
									this._model.InstallFolder = engine.StringVariables["CurrentAccountsLocation"];
								}
							}
							else
							{
								// else going to install the data service only, may need the match the workbooks default install location
								this._model.Application = Model.InstallApplication.DATASERVICE;
							}
						}
						else
						{
							if(this.engine.StringVariables["DataServiceOnly"] == "1")
							{
								this._model.Application = Model.InstallApplication.DATASERVICE;
							}

							this.State = InstallationState.DetectedAbsent;

							// Keys name each requirement; the values come from resources, so
							// requirements change without code changes.
							var productConstraints = new SystemCheckerHarness.ProductConstraints(new Dictionary<string, string> {
								{ "Minimum RAM", Resources.Resource1.minimum_ram },
								{ "Minimum RAM 64", Resources.Resource1.minimum_ram_64 },
								{ "Minimum CPU", Resources.Resource1.minimum_cpu },
								{ "Minimum HDD", Resources.Resource1.minimum_hdd } });
							// State for installing if any specific checks fail they should move us different state e.g. not enough HDD space then we should show message and not let install start though
							try
							{
								var sysChecker = new SystemCheckerHarness.SystemChecker();
								// When checks fail, the current screen is not switched; the
								// failure messages go to the shared SystemCheckerViewModel.
								if (!sysChecker.CheckSystem(productConstraints))
								{
									// show sys check being disabled
									this._container.GetExport<ViewModels.SystemCheckerViewModel>().Value.Messages = sysChecker.SystemCheckMessages();
								}
								else
								{
									// The licence screen appears only when every system check
									// passes.
									this.ViewModel = _container.GetExport<ViewModels.LicenceViewModel>().Value;
								}
							}
							catch (Exception checkerFaultEx)
							{
								// A checker exception doesn't block the flow: it is logged and a
								// single warning message replaces the check results, again without
								// switching screens.
								LogEvent(string.Format("SystemChecker threw exception: {0}", checkerFaultEx.Message));
								var loadingMessageViewModel = this._container.GetExport<ViewModels.SystemCheckerViewModel>().Value;
								var versionMessages = new List<SystemCheckerHarness.SystemCheckMessage>();
								versionMessages.Add(new SystemCheckerHarness.SystemCheckMessage(SystemCheckerHarness.SystemCheckMessage.SysCheckMessageType.Warning /*Warning*/, "Unable to verify if your system meets the minium requirments to run this software."));
								loadingMessageViewModel.Messages = versionMessages;
							}
						}
					});
				}

				// Optionally automatically plan the burn engine's related operation. in case it bypassed the full display mode
				if (LaunchAction.Layout == bootstrapper.Command.Action)
				{
					// Layout is planned whatever the display mode.
					engine.Plan(LaunchAction.Layout);
				}
				else if (Display.Full != bootstrapper.Command.Display)
				{
					// stop the dataservice if every doing minor upgrade through double click
					if(this._model.UpdatingFrom.Major == this._model.Version.Major)
					{
						// The service is stopped only for a same-major update, before a
						// non-interactive install plan.
						this.StopDataService();
					}
					engine.Log(LogLevel.Verbose, "Invoking automatic plan for non-interactive mode.");
					engine.Plan(LaunchAction.Install);
				}
			}
		}

		/// <summary>
		/// Finds a previous Accounts install, checking versions 24 down to 16. Each later match
		/// overwrites the earlier one, so the lowest installed version wins: with V24 and V22 both
		/// "1", the result is 22 with AccountsV22Location.
		/// </summary>
		private void DetectUpgradeVersions()
		{
			string MyAccountsFolder = string.Empty;
			var UpgradeVersion = 0;

			// Get AccountsV24 (MSI Installer) installs (usually running as the System Account), we use the provides ARP UninstallString and InstallLocation keys
			if (engine.StringVariables["AccountsV24"] == "1")
			{
				UpgradeVersion = 24;
				MyAccountsFolder = engine.StringVariables["AccountsV24Location"];
				// Only version 24 falls back to the registry when its location variable is empty;
				// the value found is written back to AccountsV24Location.
				if (string.IsNullOrEmpty(MyAccountsFolder))
				{
					// Opens HKLM in the 64-bit view on 64-bit Windows so the lookup isn't
					// redirected to the 32-bit registry.
					using (var view64 = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Environment.Is64BitOperatingSystem ? Microsoft.Win32.RegistryView.Registry64 : Microsoft.Win32.RegistryView.Registry32))
					using (var key = view64.OpenSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\UserData\S-1-5-18\Components\DA75B8990BDEE8B4A8D5A0951B105D70"))
					{
						if (key != null)
						{
							object installLocation = key.GetValue("06BABCE7B6846EC47A72500B41B9D3CD");
							if (installLocation != null)
							{
								// The as cast gives null for a value that isn't a string, and that
								// null is then stored.
								MyAccountsFolder = installLocation as string;
								engine.StringVariables["AccountsV24Location"] = MyAccountsFolder;
							}
						}
					}
				}
			}

			// Get AccountsV23 (MSI Installer) installs (usually running as the System Account), we use the provides ARP UninstallString and InstallLocation keys
			if (engine.StringVariables["AccountsV23"] == "1")
			{
				UpgradeVersion = 23;
				MyAccountsFolder = engine.StringVariables["AccountsV23Location"];
			}

			if (engine.StringVariables["AccountsV22"] == "1")
			{
				UpgradeVersion = 22;
				MyAccountsFolder = engine.StringVariables["AccountsV22Location"];
			}

			if (engine.StringVariables["AccountsV21"] == "1")
			{
				UpgradeVersion = 21;
				MyAccountsFolder = engine.StringVariables["AccountsV21Location"];
			}

			if (engine.StringVariables["AccountsV20"] == "1")
			{
				UpgradeVersion = 20;
				MyAccountsFolder = engine.StringVariables["AccountsV20Location"];
			}

			if (engine.StringVariables["AccountsV19"] == "1")
			{
				UpgradeVersion = 19;
				MyAccountsFolder = engine.StringVariables["AccountsV19Location"];
			}

			if (engine.StringVariables["AccountsV18"] == "1")
			{
				UpgradeVersion = 18;
				MyAccountsFolder = engine.StringVariables["AccountsV18Location"];
			}

			if (engine.StringVariables["AccountsV17"] == "1")
			{
				UpgradeVersion = 17;
				MyAccountsFolder = engine.StringVariables["AccountsV17Location"];
			}

			if (engine.StringVariables["AccountsV16"] == "1")
			{
				UpgradeVersion = 16;
				MyAccountsFolder = engine.StringVariables["AccountsV16Location"];
			}

			// Values are published only when the winning version's folder is non-empty. If the
			// lowest installed version has an empty location, nothing is published, even when a
			// higher version had one.
			if (!string.IsNullOrEmpty(MyAccountsFolder))
			{
				engine.NumericVariables["UPGRADEVERSION"] = UpgradeVersion;
				this._model.UpgradeVersion = UpgradeVersion;
				this._model.UpgradeFolder = MyAccountsFolder;
			}
		}

		public void StopDataService()
		{
			// The service name is a fixed prefix plus this bundle's major version, so only the
			// current major's service is targeted.
			StopService("Sage 50 Accounts Service v" + this._model.Version.Major);
		}

		/// <summary>
		/// Every failure, including a missing service or one not running, is caught and logged, so
		/// the auto-plan in DetectComplete continues.
		/// </summary>
		private void StopService(string serviceName)
		{
			// used during minor upgrade
			LogEvent(string.Format("StopService attempting stop on {0}", serviceName));

			try
			{
				using (var svc = new System.ServiceProcess.ServiceController(serviceName))
				{
					svc.Stop();
					// Waits up to 30 seconds for the stopped state.
					svc.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Stopped, new TimeSpan(0, 0, 30));
					if (svc.Status != System.ServiceProcess.ServiceControllerStatus.Stopped)
					{
						// timeout lapsed - but was likely suspended due to file in use error during upgrade process
						LogEvent(string.Format("StopService attempted stop on {0} and didn't complete in specified timeout {1}", serviceName, 30));
					}
				}
			}
			catch (Exception svcEx)
			{
				LogEvent(string.Format("StopService threw exception. Detail: {0}", svcEx.Message));
			}
		}

		#endregion DetectHandlers

		#region Logging

		private void LogEvent(string eventName, EventArgs arguments = null)
		{
			// The arguments are serialized as JSON so every public property of the event args
			// appears in the verbose log.
			engine.Log(LogLevel.Verbose, null == arguments ? string.Format("EVENT: {0}", eventName) : string.Format("EVENT: {0} ({1})", eventName, JsonConvert.SerializeObject(arguments)));
		}

		/// <summary>
		/// Compares two folders after normalizing them: either null or empty gives false, both go
		/// through GetFullPath, trailing separators are trimmed, and the comparison ignores case.
		/// So "C:\Apps\X\" matches "c:\apps\x".
		/// </summary>
		private bool PathsMatch(string p1, string p2)
		{
			if (string.IsNullOrEmpty(p1) || string.IsNullOrEmpty(p2))
			{
				return false;
			}

			string fullPath1 = Path.GetFullPath(p1);
			string fullPath2 = Path.GetFullPath(p2);

			// Fix up for potential string mismatch when the firstslash comes off when provided by the registry, it may support a path without a leading slash e.g. "C:" instead of "C:/" so  we can curr support 1 leading and 1 trailing slash compare difference after we try build some combined path
			if (fullPath2.EndsWith(Path.DirectorySeparatorChar.ToString()))
			{
				fullPath2 = fullPath2.TrimEnd(Path.DirectorySeparatorChar);
			}

			if (fullPath1.EndsWith(Path.DirectorySeparatorChar.ToString()))
			{
				fullPath1 = fullPath1.TrimEnd(Path.DirectorySeparatorChar);
			}

			return string.Equals(fullPath1, fullPath2, StringComparison.OrdinalIgnoreCase);
		}

		/// <summary>
		/// Checks whether the chosen InstallFolder holds a previous version, going from 24 down to
		/// 16 and stopping at the first match, so the highest matching version wins. On a match it
		/// publishes that version and uses InstallFolder as the upgrade folder; with no match, the
		/// values from DetectUpgradeVersions stay.
		/// </summary>
		public bool DoesSelectedInstallFolderContainPreviousVersion()
		{
			var MyUpgradeDetect = false;
			var UpgradeVersion = 0;
			engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking " + _model.InstallFolder);
			
			// Get AccountsV24 (MSI Installer) installs (usually running as the System Account), we use the provides ARP UninstallString and InstallLocation keys
			if (engine.StringVariables["AccountsV24"] == "1")
			{
				// ToLower is applied only for the log line; PathsMatch itself ignores case.
				engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking 24 " + engine.StringVariables["AccountsV24Location"].ToLower());
				MyUpgradeDetect = PathsMatch(engine.StringVariables["AccountsV24Location"], _model.InstallFolder);
				if (MyUpgradeDetect)
				{
					UpgradeVersion = 24;
				}
			}

			// Get AccountsV23 (MSI Installer) installs (usually running as the System Account), we use the provides ARP UninstallString and InstallLocation keys
			if (!MyUpgradeDetect && engine.StringVariables["AccountsV23"] == "1")
			{
				engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking 23 " + engine.StringVariables["AccountsV23Location"].ToLower());
				MyUpgradeDetect = PathsMatch(engine.StringVariables["AccountsV23Location"], _model.InstallFolder);
				if (MyUpgradeDetect)
				{
					UpgradeVersion = 23;
				}
			}

			if (!MyUpgradeDetect && engine.StringVariables["AccountsV22"] == "1")
			{
				engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking 22 " + engine.StringVariables["AccountsV22Location"].ToLower());
				MyUpgradeDetect = PathsMatch(engine.StringVariables["AccountsV22Location"], _model.InstallFolder);
				if (MyUpgradeDetect)
				{
					UpgradeVersion = 22;
				}
			}

			if (!MyUpgradeDetect && engine.StringVariables["AccountsV21"] == "1")
			{
				engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking 21 " + engine.StringVariables["AccountsV21Location"].ToLower());
				MyUpgradeDetect = PathsMatch(engine.StringVariables["AccountsV21Location"], _model.InstallFolder);
				if (MyUpgradeDetect)
				{
					UpgradeVersion = 21;
				}
			}

			if (!MyUpgradeDetect && engine.StringVariables["AccountsV20"] == "1")
			{
				engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking 20 " + engine.StringVariables["AccountsV20Location"].ToLower());
				MyUpgradeDetect = PathsMatch(engine.StringVariables["AccountsV20Location"], _model.InstallFolder);
				if (MyUpgradeDetect)
				{
					UpgradeVersion = 20;
				}
			}

			if (!MyUpgradeDetect && engine.StringVariables["AccountsV19"] == "1")
			{
				engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking 19 " + engine.StringVariables["AccountsV19Location"].ToLower());
				MyUpgradeDetect = PathsMatch(engine.StringVariables["AccountsV19Location"], _model.InstallFolder);
				if (MyUpgradeDetect)
				{
					UpgradeVersion = 19;
				}
			}

			if (!MyUpgradeDetect && engine.StringVariables["AccountsV18"] == "1")
			{
				engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking 18 " + engine.StringVariables["AccountsV18Location"].ToLower());
				MyUpgradeDetect = PathsMatch(engine.StringVariables["AccountsV18Location"], _model.InstallFolder);
				if (MyUpgradeDetect)
				{
					UpgradeVersion = 18;
				}
			}

			if (!MyUpgradeDetect && engine.StringVariables["AccountsV17"] == "1")
			{
				engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking 17 " + engine.StringVariables["AccountsV17Location"].ToLower());
				MyUpgradeDetect = PathsMatch(engine.StringVariables["AccountsV17Location"], _model.InstallFolder);
				if (MyUpgradeDetect)
				{
					UpgradeVersion = 17;
				}
			}

			if (!MyUpgradeDetect && engine.StringVariables["AccountsV16"] == "1")
			{
				engine.Log(LogLevel.Verbose, "DoesSelectedInstallFolderContainPreviousVersion checking 16 " + engine.StringVariables["AccountsV16Location"].ToLower());
				MyUpgradeDetect = PathsMatch(engine.StringVariables["AccountsV16Location"], _model.InstallFolder);
				if (MyUpgradeDetect)
				{
					UpgradeVersion = 16;
				}
			}

			if (MyUpgradeDetect)
			{
				engine.NumericVariables["UPGRADEVERSION"] = UpgradeVersion;
				this._model.UpgradeVersion = UpgradeVersion;
				// The upgrade folder is the folder the user picked, which PathsMatch found equal
				// to the stored location.
				this._model.UpgradeFolder = this._model.InstallFolder;
			}
			return MyUpgradeDetect;
		}

		#endregion Logging
	}
}
