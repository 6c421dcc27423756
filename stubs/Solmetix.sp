Language=Spanish
