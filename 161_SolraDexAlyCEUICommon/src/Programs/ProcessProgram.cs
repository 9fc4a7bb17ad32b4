/*
 * Hosts System.Activities workflow instances and routes process-type messages to them. A device
 * start request builds the activity returned by GetInstanceDefinition and passes it two inputs,
 * Start (the start info) and Host (this program). The instance is then registered under its Id and
 * run. Later requests, actions and framework requests are matched by ProcessInstanceId to a
 * registered instance and delivered by resuming one of two named bookmarks, when the instance
 * holds a matching one. A completed instance is dropped from the map and WorkflowCompleted is
 * raised. An unhandled workflow exception goes through the program's own handler and terminates
 * the instance.
 */
using System;
using System.Activities;
using System.Activities.Hosting;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using SolraDex.AlyCE.UI.Common.Main;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Shared.Exceptions;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Programs
{
    public abstract class ProcessProgram : Program
    {
        /// <summary>
        /// Raised with no arguments, so a subscriber cannot tell from the call which instance
        /// finished.
        /// </summary>
        public delegate void WorkflowCompletedEventHandler();

        /// <summary>
        /// Running instances keyed by WorkflowApplication.Id. Entries are added just before Run and
        /// removed only in OnWorkflowCompleted.
        /// </summary>
        private readonly Dictionary<Guid, WorkflowApplication> _instances;

        public event WorkflowCompletedEventHandler WorkflowCompleted;

        protected ProcessProgram(IProgramContainer container)
            : base(container)
        {
            _instances = new Dictionary<Guid, WorkflowApplication>();
        }

        /// <summary>
        /// Called once per start, with the start info found in the starting message.
        /// </summary>
        public abstract Activity GetInstanceDefinition(StartProcessInfo info);

        public override bool CanProcess(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            if (msg.ProgramType != ProteoProgramType.Process)
            {
                throw new ArgumentOutOfRangeException(string.Format("expected ProteoProgramType.Process but was {0}", msg.ProgramType));
            }
            // An unknown instance id gives false, and so does an instance with no bookmark that
            // matches the message type.
            WorkflowApplication instance = LoadInstance(msg.ProcessInstanceId);
            return instance != null && CanSubmitMessageToInstance(instance, msg);
        }

        /// <summary>
        /// indica se una istanza di processo può ricevere un messaggio
        /// </summary>
        public bool CanSubmitMessageToInstance(WorkflowApplication instance, ProteoMessage msg)
        {
            if (instance == null)
            {
                throw new ArgumentNullException("instance");
            }
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            // Bookmark names are lowercased before comparing, so case is ignored. Action and
            // Request need wait_for_request and AdpRequest needs wait_for_frmk_request. Any other
            // type, Response included, matches nothing and yields false.
            ReadOnlyCollection<BookmarkInfo> bookmarks = instance.GetBookmarks();
            if (bookmarks.Count <= 0)
            {
                return false;
            }
            foreach (BookmarkInfo bookmark in bookmarks)
            {
                if (msg.MessageType == ProteoMessageType.Action || msg.MessageType == ProteoMessageType.Request)
                {
                    if (bookmark.BookmarkName.ToLower().Equals("wait_for_request"))
                    {
                        return true;
                    }
                }
                else if (msg.MessageType == ProteoMessageType.AdpRequest)
                {
                    if (bookmark.BookmarkName.ToLower().Equals("wait_for_frmk_request"))
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        private void EvaluateAction(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            // A message with no registered instance, or with no matching bookmark, is dropped
            // without error.
            WorkflowApplication instance = LoadInstance(msg.ProcessInstanceId);
            if (instance != null && CanSubmitMessageToInstance(instance, msg))
            {
                SubmitMessageToInstance(instance, msg);
            }
        }

        private void EvaluateDeviceToProteo(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            // EventRequest and OperationRequest share one path, and any command other than these
            // and StartNewInstance throws.
            switch (msg.DeviceToProteoCommand)
            {
                case DeviceToProteoCommands.StartNewInstance:
                    this.StartNewInstance(msg);
                    break;

                case DeviceToProteoCommands.EventRequest:
                case DeviceToProteoCommands.OperationRequest:
                    this.ExecuteOperationOrEvent(msg);
                    break;

                default:
                    throw new ArgumentOutOfRangeException(string.Format("Host.On --> DeviceToProteoCommand: {0} --> Questa opzione non è gestita.", msg.DeviceToProteoCommand));
            }
        }

        protected override void EvaluateMessage(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            if (msg.ProgramType != ProteoProgramType.Process)
            {
                throw new ArgumentOutOfRangeException(string.Format("expected ProteoProgramType.Process but was {0}", msg.ProgramType));
            }
            // Action and AdpRequest share one path; the bookmark resumed later depends on which
            // type it is.
            switch (msg.MessageType)
            {
                case ProteoMessageType.Request:
                    this.EvaluateRequest(msg);
                    break;

                case ProteoMessageType.Response:
                    this.EvaluateResponse(msg);
                    break;

                case ProteoMessageType.Action:
                case ProteoMessageType.AdpRequest:
                    this.EvaluateAction(msg);
                    break;

                default:
                    throw new ArgumentOutOfRangeException(string.Format("ProcessProgram.On --> ProteoMessageType: {0} --> Questa opzione non è gestita.", msg.MessageType));
            }
        }

        private void EvaluateRequest(ProteoMessage msg)
        {
            // Only device-to-program requests are accepted; any other direction throws. msg is not
            // checked for null here because EvaluateMessage already checked it.
            switch (msg.Direction)
            {
                case ProteoMessageDirection.DeviceToProteo:
                    this.EvaluateDeviceToProteo(msg);
                    break;

                default:
                    throw new ArgumentOutOfRangeException(string.Format("Host.On --> ProteoMessageDirection: {0} --> Questa opzione non è gestita.", msg.Direction));
            }
        }

        private void EvaluateResponse(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            // Uses the same instance lookup and bookmark check as the action and operation paths.
            WorkflowApplication instance = this.LoadInstance(msg.ProcessInstanceId);
            if (instance != null && CanSubmitMessageToInstance(instance, msg))
            {
                SubmitMessageToInstance(instance, msg);
            }
        }

        private void ExecuteOperationOrEvent(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            WorkflowApplication instance = this.LoadInstance(msg.ProcessInstanceId);
            if (instance != null && CanSubmitMessageToInstance(instance, msg))
            {
                this.SubmitMessageToInstance(instance, msg);
            }
        }

        public static StartProcessInfo GetStartProcessInfo(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            // The part stored under the key startprocessinfo is used if present. Otherwise the
            // first StartProcessInfo found among all parts is used, and a message with none throws
            // ProteoException. FormProgram also calls this when opening a form.
            StartProcessInfo result = msg.Parts["startprocessinfo"] as StartProcessInfo;
            if (result != null)
            {
                return result;
            }
            foreach (object part in msg.Parts.Values)
            {
                result = (part as StartProcessInfo);
                if (result != null)
                {
                    return result;
                }
            }
            throw new ProteoException("Il messaggio non contiene l'oggetto 'startprocessinfo' necessario all'avvio dell'istanza di processo");
        }

        public bool IsInstanceWaitingForProposals(Guid instanceId)
        {
            WorkflowApplication instance = this.LoadInstance(instanceId);
            // An unknown id yields false, because LoadInstance returns null.
            return instance != null && instance.GetBookmarks().Count > 0;
        }

        public WorkflowApplication LoadInstance(Guid instanceId)
        {
            // Returns null rather than throwing for an unknown id, and every caller here checks
            // for that.
            if (!_instances.ContainsKey(instanceId))
            {
                return null;
            }
            return _instances[instanceId];
        }

        private void OnWorkflowCompleted(WorkflowApplicationCompletedEventArgs args)
        {
            if (args == null)
            {
                throw new ArgumentNullException("args");
            }
            Logger.Info("OnWorkflowCompleted instanceId = {0}", args.InstanceId);
            // The instance is removed before the event is raised, so handlers already find it gone
            // from LoadInstance.
            if (_instances.ContainsKey(args.InstanceId))
            {
                _instances.Remove(args.InstanceId);
            }
            // The delegate is copied first, so the null check and the call use the same subscriber
            // list.
            var handler = WorkflowCompleted;
            if (handler != null)
            {
                handler();
            }
        }

        private void OnWorkflowIdle(WorkflowApplicationIdleEventArgs args)
        {
            if (args == null)
            {
                // Idle needs no action; the argument check is all this handler does.
                throw new ArgumentNullException("args");
            }
        }

        private PersistableIdleAction OnWorkflowIdleAndPersistable(WorkflowApplicationIdleEventArgs args)
        {
            if (args == null)
            {
                throw new ArgumentNullException("args");
            }
            // Each persistable idle point asks the runtime to persist the instance, without
            // unloading it, so it stays in the map.
            return PersistableIdleAction.Persist;
        }

        private void ResumeBmk(WorkflowApplication instance, ProteoMessage msg, string name)
        {
            if (instance == null)
            {
                throw new ArgumentNullException("instance");
            }
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            if (string.IsNullOrEmpty(name))
            {
                throw new ArgumentNullException("name");
            }
            // The result of ResumeBookmark is not checked, and any exception is only logged, so a
            // failed delivery is never reported to the sender.
            try
            {
                instance.ResumeBookmark(name, msg);
            }
            catch (Exception ex)
            {
                Logger.Error(ex.Message);
            }
        }

        private WorkflowApplication StartNewInstance(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            WorkflowApplication result;
            try
            {
                // Handlers are attached and the instance is added to the map before Run, so a
                // completion raised right after Run still finds the entry to remove.
                StartProcessInfo startProcessInfo = GetStartProcessInfo(msg);
                Dictionary<string, object> dictionary = new Dictionary<string, object>();
                dictionary.Add("Start", startProcessInfo);
                dictionary.Add("Host", this);
                var diz = dictionary;
                WorkflowApplication workflowApplication = new WorkflowApplication(GetInstanceDefinition(startProcessInfo), diz);
                workflowApplication.PersistableIdle = OnWorkflowIdleAndPersistable;
                workflowApplication.Completed = OnWorkflowCompleted;
                workflowApplication.Idle = OnWorkflowIdle;
                workflowApplication.OnUnhandledException = OnWorkflowUnhandledException;
                _instances.Add(workflowApplication.Id, workflowApplication);
                workflowApplication.Run();
                result = workflowApplication;
            }
            catch (Exception ex)
            {
                // Failures are logged and rethrown. An instance already added to the map stays
                // there if Run throws.
                Logger.Error(ex);
                throw;
            }
            return result;
        }

        public void SubmitMessageToInstance(Guid instanceId, ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            // Unlike the dispatch paths, this overload throws on an unknown id instead of ignoring
            // the message.
            WorkflowApplication instance = this.LoadInstance(instanceId);
            if (instance == null)
            {
                throw new ArgumentOutOfRangeException(string.Format("instance not found: {0}", msg.ProcessInstanceId));
            }
            SubmitMessageToInstance(instance, msg);
        }

        public void SubmitMessageToInstance(WorkflowApplication instance, ProteoMessage msg)
        {
            if (instance == null)
            {
                throw new ArgumentNullException("instance");
            }
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            // Action and Request resume wait_for_request, and AdpRequest resumes
            // wait_for_frmk_request. Other types resume nothing and return without error. The
            // dispatch paths check bookmarks with CanSubmitMessageToInstance first, but this
            // public overload does not.
            if (msg.MessageType == ProteoMessageType.Action || msg.MessageType == ProteoMessageType.Request)
            {
                ResumeBmk(instance, msg, "wait_for_request");
            }
            if (msg.MessageType == ProteoMessageType.AdpRequest)
            {
                ResumeBmk(instance, msg, "wait_for_frmk_request");
            }
        }

        private UnhandledExceptionAction OnWorkflowUnhandledException(WorkflowApplicationUnhandledExceptionEventArgs args)
        {
            if (args == null)
            {
                throw new ArgumentNullException("args");
            }
            // Program unhandled exceptions
            OnUnhandledException(args.UnhandledException);
            // Terminate ends the instance, and the runtime then raises Completed, which removes
            // the instance from the map.
            return UnhandledExceptionAction.Terminate;
        }

        /// <summary>
        /// Process messages get no extra attributes.
        /// </summary>
        protected override void DecorateWithAdditionalAttributes(ProteoMessage msg)
        {
        }
    }
}
