/*
 * Base view model giving property change notification and a DevExpress service container.
 * Subclasses call SetField from a setter: it compares values with the default equality comparer,
 * and only on a change does it assign and raise PropertyChanged named after the calling member. It
 * returns whether anything changed. The service container is created on first access and then
 * reused.
 */
using DevExpress.Mvvm;

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;


namespace Viewer.Generic;

internal class ViewModelBase : INotifyPropertyChanged, ISupportServices
{
    private IServiceContainer _serviceContainer;
    protected IServiceContainer ServiceContainer => _serviceContainer ??= new ServiceContainer(this);

    IServiceContainer ISupportServices.ServiceContainer => ServiceContainer;

    public event PropertyChangedEventHandler PropertyChanged;

    protected virtual void RaisePropertyChanged([CallerMemberName] string propertyName = null)
    {
        PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
    }

    protected bool SetField<T>(ref T field, T value, [CallerMemberName] string propertyName = null)
    {
        if (EqualityComparer<T>.Default.Equals(field, value))
        {
            return false;
        }

        field = value;
        RaisePropertyChanged(propertyName);

        return true;
    }
}
