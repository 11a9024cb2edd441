Imports IxreLio.ChildInfo
