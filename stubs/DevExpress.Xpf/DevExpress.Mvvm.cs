// Stand-in for DevExpress.Mvvm (the DevExpress WPF MVVM framework): the service container and the
// document and message-box service contracts that the Viewer's view models use. The container
// does its real work: services registered in a view model's container, or in the default one,
// are found by type.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;

namespace DevExpress.Mvvm
{
    public interface IServiceContainer
    {
        void RegisterService(object service);
        T GetService<T>() where T : class;
    }

    public interface ISupportServices
    {
        IServiceContainer ServiceContainer { get; }
    }

    public class ServiceContainer : IServiceContainer
    {
        /// <summary>Services registered here are found by every view model's container.</summary>
        public static IServiceContainer Default { get; } = new ServiceContainer(null);

        private readonly List<object> _services = new List<object>();
        private readonly object _owner;

        public ServiceContainer(object owner)
        {
            _owner = owner;
        }

        public void RegisterService(object service)
        {
            _services.Remove(service);
            _services.Insert(0, service);
        }

        public T GetService<T>() where T : class
        {
            T service = _services.OfType<T>().FirstOrDefault();
            if (service is null && !ReferenceEquals(this, Default))
            {
                service = Default.GetService<T>();
            }
            return service;
        }
    }

    public interface IDocumentOwner
    {
        void Close(IDocumentContent documentContent, bool force = true);
    }

    public interface IDocumentContent
    {
        IDocumentOwner DocumentOwner { get; set; }
        object Title { get; }
        void OnClose(CancelEventArgs e);
        void OnDestroy();
    }

    public interface IDocument
    {
        object Id { get; set; }
        object Content { get; }
        object Title { get; set; }
        bool DestroyOnClose { get; set; }
        void Show();
        void Close(bool force = true);
    }

    public interface IDocumentManagerService
    {
        IDocument ActiveDocument { get; set; }
        IEnumerable<IDocument> Documents { get; }
        IDocument CreateDocument(string documentType, object viewModel, object parameter, object parentViewModel);
    }

    public static class DocumentManagerServiceExtensions
    {
        public static IDocument CreateDocument(this IDocumentManagerService service, object viewModel)
            => service.CreateDocument(null, viewModel, null, null);

        public static IDocument FindDocumentById(this IDocumentManagerService service, object id)
            => service.Documents.FirstOrDefault(document => Equals(document.Id, id));
    }

    public enum MessageButton { OK, OKCancel, YesNoCancel, YesNo }
    public enum MessageIcon { None, Error, Question, Warning, Information }
    public enum MessageResult { None, OK, Cancel, Yes, No }

    public interface IMessageBoxService
    {
        MessageResult Show(string messageBoxText, string caption, MessageButton button, MessageIcon icon, MessageResult defaultResult);
    }

    public static class MessageBoxServiceExtensions
    {
        public static MessageResult ShowMessage(this IMessageBoxService service, string messageBoxText, string caption, MessageButton button, MessageIcon icon)
            => service.Show(messageBoxText, caption, button, icon, MessageResult.None);
    }
}
