/*
 * An ICommand that passes its parameter, cast to T, to the action and the predicate. A null
 * parameter is never executed and, when a predicate exists, reports not executable; a parameter of
 * another type throws on the cast. CanExecuteChanged fires only through RaiseCanExecuteChanged.
 */
using System;
using System.Windows.Input;

namespace Viewer.Generic;

public class RelayCommand<T> : ICommand
{
	private readonly Action<T> _execute;
	private readonly Func<T, bool> _canExecute;

	public event EventHandler CanExecuteChanged;

	public RelayCommand(Action<T> execute) : this(execute, null) { }

	public RelayCommand(Action<T> execute, Func<T, bool> canExecute)
	{
		_execute = execute;
		_canExecute = canExecute;
	}

	public bool CanExecute(object parameter)
	{
		return _canExecute is null || (parameter is not null && _canExecute((T)parameter));
	}

	public void Execute(object parameter)
	{
		if (parameter is not null)
			_execute?.Invoke((T)parameter);
	}

	public void RaiseCanExecuteChanged()
	{
		CanExecuteChanged?.Invoke(this, new EventArgs());
	}
}
