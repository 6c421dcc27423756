Language=Chinese Simplified
