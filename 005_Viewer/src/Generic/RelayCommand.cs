/*
 * An ICommand that runs a parameterless action and ignores the command parameter; without a
 * predicate it is always executable. CanExecuteChanged fires only when RaiseCanExecuteChanged is
 * called, so the owner must call it whenever the predicate's answer may change.
 */
using System;
using System.Windows.Input;

namespace Viewer.Generic;

public class RelayCommand : ICommand
{
	private readonly Action _execute;
	private readonly Func<bool> _canExecute;

	public event EventHandler CanExecuteChanged;

	public RelayCommand(Action execute) : this(execute, null) { }

	public RelayCommand(Action execute, Func<bool> canExecute)
	{
		_execute = execute;
		_canExecute = canExecute;
	}

	public bool CanExecute(object parameter)
	{
		return _canExecute == null || _canExecute();
	}

	public void Execute(object parameter)
	{
		_execute?.Invoke();
	}

	public void RaiseCanExecuteChanged()
	{
		CanExecuteChanged?.Invoke(this, new EventArgs());
	}
}
